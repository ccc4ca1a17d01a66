/*
 * Exposes the spreadsheet's look, undo manager and workbook. Manages edit mode for four embedded
 * editors: the cell, the formula text box, the name box and the tab item. Routes UI actions to the
 * Implementation object's command system. Each editor is matched by reference to a
 * KeyboardFocusedObject value. EnterEditModeOnEditor and ExitEditModeOnCurrentEditorIfNeeded use
 * that value to decide which other editor to close first and which editor to close now. Property
 * changes from the control and its sub-objects come in through OnPropertyChanged and
 * OnSubObjectPropChanged, which drop cached style values or resources and then dirty the UI
 * elements so they rebuild.
 */
using Infragistics.Controls.Grids.Core;
using Infragistics.Core;
using Infragistics.Documents.Excel;
using Infragistics.Portable.Runtime;
using Infragistics.Undo;
using Infragistics.Win.DataVisualization;
using Infragistics.Win.FormattedLinkLabel;
using Infragistics.Win.UltraWinEditors;
using Infragistics.Win.UltraWinSpreadsheet.Editors;
using Infragistics.Win.UltraWinSpreadsheet.UIElements;
using LocalSR;
using System;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Text;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinSpreadsheet
{
	/// <summary>
	/// A component that is used to display a spreadsheet.
	/// </summary>
	public partial class UltraSpreadsheet : UltraControlBase, Infragistics.Portable.Runtime.IWidgetExternalObject,
		IUltraLicensedComponent,
		Infragistics.Win.Touch.IGestureConsumer,
		Infragistics.Controls.Grids.Core.ISpreadsheetView,
		ISupportInitialize,
		IImageListProvider,
		Infragistics.Win.FormattedLinkLabel.IIMEHostControl
	{
		#region PropInit/Reset-Related Members (Misc)

		#region SpreadsheetLook

		/// <summary>
		/// Gets a reference to the instance of <see cref="SpreadsheetLook"/>.
		/// </summary>
		[LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraSpreadsheet_P_SpreadsheetLook")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public SpreadsheetLook SpreadsheetLook
		{
			get
			{
				// The look is created on first read and hooked to OnSubObjectPropChanged at that
				// point, so its changes reach listeners as PropertyIds.SpreadsheetLook and clear
				// the cached resolved appearance values.
				if (this.spreadsheetLook == null)
				{

					this.spreadsheetLook = new SpreadsheetLook(this);
					this.spreadsheetLook.SubObjectPropChanged += new SubObjectPropChangeEventHandler(this.OnSubObjectPropChanged);
				}

				return this.spreadsheetLook;
			}
		}

		/// <summary>
		/// Used by the property browser to determine if the <see cref="SpreadsheetLook"/> property should be persisted.
		/// </summary>
		/// <returns>Returns true of the SpreadsheetLook property should be persisted.</returns> 
		protected bool ShouldSerializeSpreadsheetLook()
		{
			// Checks the field rather than the property getter, so asking whether to serialize
			// never creates a look; a look that was never created counts as default.
			return this.spreadsheetLook != null && this.spreadsheetLook.ShouldSerialize();
		}

		/// <summary>
		/// Restores the SpreadsheetLook to its default state.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetSpreadsheetLook()
		{
			// With no look created there is nothing to reset, and the getter is not called, so no
			// instance is created just to reset it.
			if (this.spreadsheetLook != null)
			{
				this.spreadsheetLook.Reset();
			}
		}
		#endregion // SpreadsheetLook

		#region UIElement

		/// <summary>
		/// Returns the <see cref="Infragistics.Win.UltraWinSpreadsheet.UIElements.UltraSpreadsheetUIElement"/> assigned to this object's <see cref="Infragistics.Win.UltraWinSpreadsheet.UltraSpreadsheet.ControlUIElement"/> property.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Infragistics.Win.UltraWinSpreadsheet.UIElements.UltraSpreadsheetUIElement UIElement
		{
			get
			{
				// The 'as' cast gives null when the control element is missing or of another type;
				// GetCellEditorElement and GetTabItemEditElement check for that null.
				return this.ControlUIElement as Infragistics.Win.UltraWinSpreadsheet.UIElements.UltraSpreadsheetUIElement;
			}
		}

		#endregion //UIElement

		#region UndoManager

		/// <summary>
		/// Gets or sets the UndoManager to use for capturing and storing undo and redo operations performed via the user interface.
        /// By default, the spreadsheet maintains its own instance of Undo Manager and will not fire the capture events. 
		/// </summary>
		/// <remarks>
        /// <para class="body">By default, the undo and redo operations performed by the <see cref="UltraSpreadsheet"/> through its user interface
        /// are not captured and cannot be performed programmatically. To enable this functionality, assign this property with the required instance 
        /// of the <see cref="Infragistics.Undo.UndoManager"/>.
        /// </para>
		/// </remarks>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Infragistics.Undo.UndoManager UndoManager
		{
			// No state is kept here; the manager lives on the Implementation object.
			get { return this.Implementation.UndoManager; }
			set
			{
				this.Implementation.UndoManager = value;
			}
		}

		/// <summary>
		/// Restores the UndoManager to its default state.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetUndoManager()
		{
			// Goes through the setter, so any manager a caller assigned is replaced by a fresh
			// one.
			this.UndoManager = new UndoManager();
		}

		#endregion // UndoManager

		#region Workbook

		/// <summary>
		/// Returns or sets a Workbook to view or print
		/// </summary>
		/// <remarks>
		/// <p  class="body">All capabilities that UltraSpreadsheet incorporates for the worksheet model
		/// (such as editing, formatting, print setup and preview, etc.) are applied to the Workbook instance,
		/// and is realized visually in the UltraSpreadsheet’s display area.</p>
		/// <p  class="body">By default, the specified Workbook is exlusive to this UltraSpreadsheet instance, which viewports onto it.
		/// Additional UltraSpreadsheet instances can address this Workbook object, thus sharing it.
		/// The latter changes the Workbook access mode from exclusive to shared. Upon control instance destruction, the Workbook will be unchanged.
		/// If the workbook access mode is exclusive, all UltraSpreadsheet contents will be lost when its destructor runs.
		/// While the Workbook has shared access, discarcding a UltraSpreadsheet doesn’t result in the Workbook’s content destruction. </p>
		/// </remarks>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Workbook Workbook
		{
			get { return this.Implementation.Workbook; }
			set
			{
				this.Implementation.Workbook = value;
			}
		}

		/// <summary>
		/// Restores the workbook to its default state.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetWorkbook()
		{
			// Resetting asks the Implementation object to switch to a new workbook rather than
			// assigning null through the property.
			this.Implementation.UseNewWorkbook();
		}

		#endregion // Workbook

		#endregion // PropInit/Reset-Related Members (Misc)

		#region Diagnostic Code

		/// <summary>
		/// Because of the Conditional attribute, calls to this method and the two below are left
		/// out unless the named symbol is defined for the calling code.
		/// </summary>
		[Conditional("DEBUG_OUTPUT_KEYBOARD_SYNCHRONIZATION_INFO")]
		private void DebugOutput_Editor_KeyDown(object sender, KeyEventArgs e)
		{
			#region Debug Output
			bool controlPressed = e.Control;
			// A press of Ctrl on its own is skipped; only keys combined with Ctrl, or plain keys,
			// are formatted.
			if (controlPressed && e.KeyCode == Keys.ControlKey)
			{
				return;
			}

			StringBuilder s = new StringBuilder();
			if (controlPressed)
			{
				s.Append("Ctrl+");
			}

			Keys key = e.KeyCode;
			s.Append(key.ToString());

			EmbeddableEditorBase editor = (EmbeddableEditorBase)sender;
			#endregion // Debug Output
		}

		[Conditional("DEBUG_OUTPUT_KEYBOARD_SYNCHRONIZATION_INFO")]
		private void DebugOutput_Editor_KeyPress(object sender, KeyPressEventArgs e)
		{
			#region Debug Output
			EmbeddableEditorBase editor = (EmbeddableEditorBase)sender;
			#endregion // Debug Output
		}

		[Conditional("DEBUG_OUTPUT_KEYBOARD_SYNCHRONIZATION_INFO")]
		private void DebugOutput_Editor_KeyUp(object sender, KeyEventArgs e)
		{
			#region Debug Output
			// As in the key-down handler, a release of the Ctrl key alone is ignored.
			if (e.KeyCode == Keys.ControlKey)
			{
				return;
			}

			StringBuilder s = new StringBuilder();
			if (e.Control)
			{
				s.Append("Ctrl+");
			}

			Keys key = e.KeyCode;
			s.Append(key.ToString());

			EmbeddableEditorBase editor = (EmbeddableEditorBase)sender;
			#endregion // Debug Output
		}

		[Conditional("DEBUG_OUTPUT_KEYBOARD_SYNCHRONIZATION_INFO")]
		private void DebugOutput_FormulaTextBoxNativeWindow_BeforeWndProc(WndProcEventArgs e)
		{
		}

		#endregion  //Diagnostic Code

		/// <summary>
		/// Styling the cell editor only makes sense while it has live formatted text, so this
		/// throws NotSupportedException when the cell editor is not in edit mode.
		/// </summary>
		private void ApplyStyleOnCellEditor(string styleString)
		{
			if (!((EmbeddableEditorBase)this.CellEditor).IsInEditMode)
				throw new NotSupportedException();

			this.CellEditor.EditInfo.ApplyStyle(styleString, false);
		}

		/// <summary>
		/// Determines whether a UI action can be performed given the current <see cref="Infragistics.Win.UltraWinSpreadsheet.UltraSpreadsheetState"/>
		/// Passing this method a null value for currentState will parameter cause the SpreadsheetState to be determined relative to
		/// the current state of the spreadsheet as it impacts the <see cref="Infragistics.Win.UltraWinSpreadsheet.KeyActionMappings"/> property's active bindings.
		/// </summary>
		/// <returns>Returns true if the UltraSpreadsheetAction can be performed in the current state.</returns>
		public bool CanPerformAction(UltraSpreadsheetAction action, UltraSpreadsheetState? currentState = null)
		{
			// The action is cast to SpreadsheetCommandType by its numeric value, so both enums
			// must keep matching values. Unlike PerformAction, this does not consult
			// KeyActionMappings. When currentState is null, the control's CurrentState is
			// converted to a long and wrapped as a LongValue.
			return this.Implementation.CanExecuteCommand((Infragistics.Controls.Grids.Core.SpreadsheetCommandType)action, null, LongValue.FromLong((long)(currentState ?? this.CurrentState)), true);
		}

		/// <summary>
		/// Same edit-mode precondition as ApplyStyleOnCellEditor; the single attribute name is
		/// wrapped in a one-item array.
		/// </summary>
		private void ClearStyleOnCellEditor(string styleString)
		{
			if (!((EmbeddableEditorBase)this.CellEditor).IsInEditMode)
				throw new NotSupportedException();

			this.CellEditor.EditInfo.ClearStyleAttributes(new string[] { styleString }, false);
		}

		/// <summary>
		/// Called when the root appearance changes (see OnSubObjectPropChanged), because a new font
		/// height can change measured sizes. The input message's ideal size is cleared, the
		/// spreadsheet area's children are dirtied, and the tab area recomputes its font metrics.
		/// </summary>
		internal void DirtyFontMetrics()
		{
			InputMessageUIElement input = this.UIElement.GetDescendant(typeof(InputMessageUIElement)) as InputMessageUIElement;
			if (input != null)
				input.DirtyIdealSize();

			SpreadsheetAreaUIElement spreadsheetAreaElement = this.SpreadsheetAreaElement;
			if (spreadsheetAreaElement != null)
			{
				// reconfigure the worksheet and tab area sizes as the font height may have impacted the size
				spreadsheetAreaElement.DirtyChildElements();

				TabItemAreaUIElement tabAreaElement = spreadsheetAreaElement.GetDescendant(typeof(TabItemAreaUIElement)) as TabItemAreaUIElement;

				if (tabAreaElement != null)
					tabAreaElement.DirtyFontMetrics();
			}
		}

		/// <summary>
		/// Does nothing when the cell editor is already editing, when the control is being disposed
		/// or is disposed, in design mode, or when no cell editor element exists yet.
		/// </summary>
		internal void EnsureCellEditorInEditMode(bool focusEditor)
		{
			EmbeddableEditorBase editor = this.CellEditor;

			if (!editor.IsInEditMode && !this.Disposing && !this.IsDisposed && !this.DesignMode)
			{
				EmbeddableUIElementBase embeddableElement = this.GetCellEditorElement();

				if (embeddableElement != null)
				{
					this.EnterEditModeOnEditor(embeddableElement, focusEditor);
				}
			}
		}
		/// <summary>
		/// Returns true only when the editor is in edit mode at the end. Entering the cell editor
		/// first closes the name box, keeping its changes. Entering the formula text box closes the
		/// name box, discarding its changes, and ends any tab renaming. Either close can veto and
		/// make this return false. Name box and tab item editors skip this step.
		/// </summary>
		internal bool EnterEditModeOnEditor(EmbeddableUIElementBase editorElement, bool focusEditor = true)
		{
			if (this.DesignMode)
				return false;

			EmbeddableEditorBase editor = editorElement.Editor;

			if (editor == null)
				return false;

			KeyboardFocusedObject focusedObjectFromEditor = this.GetKeyboardFocusedObjectFromEditor(editorElement.Editor);

			switch (focusedObjectFromEditor)
			{
				case KeyboardFocusedObject.Cell:
					if (!((EmbeddableEditorBase)this.NameBoxEditor).ExitEditMode(true, true))
						return false;
					break;

				case KeyboardFocusedObject.FormulaTextBox:
					if (!((EmbeddableEditorBase)this.NameBoxEditor).ExitEditMode(true, false))
						return false;

					if (!this.Implementation.EndTabRenaming(false, false, false))
						return false;
					break;
			}

			// clear out any leftover updates
			((UIElement)editorElement).Invalidate();

			// If the control cannot take focus, no edit mode is started.
			if (!this.SafeEnsureFocused())
				return false;

			// When a child window holds focus instead of the control, the request is cancelled if
			// the same editor is already entering edit mode for an element of this control; that
			// stops a nested re-entry. If focus is outside the control entirely, the request is
			// refused.
			if (!this.Focused)
			{
				// When focus is within the control but the editor is already entering edit mode
				// for an element that belongs to this control, cancel this edit mode request.
				//
				if (this.ContainsFocus)
				{
					if (editor.IsEnteringEditMode)
					{
						if (editor.ElementBeingEdited != null &&
							this.FormulaTextBoxEditorOwner.GetExternalContext(editor.ElementBeingEdited.OwnerContext) == this)
							return false;
					}
				}
				else
				{
					return false;
				}
			}

			bool enteredEditMode;

			try
			{
				// An editor already in edit mode counts as success, so repeated calls are
				// harmless.
				if (!editor.IsInEditMode)
					enteredEditMode = editor.EnterEditMode(editorElement);
				else
					enteredEditMode = true;

				// The focused object is only updated after a successful entry, so a vetoed entry
				// leaves the previous KeyboardFocusedObject in place.
				if (enteredEditMode && focusEditor)
					this.SetKeyboardFocusedObject(editorElement);
			}
			finally
			{
				// In the finally block, so the editor is given keyboard focus when focusEditor is
				// set even if entering edit mode failed or threw.
				if (focusEditor)
					SpreadsheetUtilities.FocusEditor(editor);
			}

			return enteredEditMode;
		}
		/// <summary>
		/// Closes whichever editor KeyboardFocusedObject names. With None or any other value,
		/// nothing is open, so it returns true. On success the focused object becomes None. If the
		/// editor refuses to exit, this returns false and KeyboardFocusedObject is left unchanged.
		/// </summary>
		internal bool ExitEditModeOnCurrentEditorIfNeeded(bool forceEdit = true, bool applyChanges = true)
		{
			EmbeddableEditorBase editor;

			switch (this.KeyboardFocusedObject)
			{
				case KeyboardFocusedObject.NameBox:
					editor = this.NameBoxEditor;
					break;

				case KeyboardFocusedObject.FormulaTextBox:
					editor = this.FormulaTextBoxEditor;
					// Formula text box edits are never committed from here; whatever the caller
					// passed, its edit mode is left with changes discarded.
					applyChanges = false;
					break;

				case KeyboardFocusedObject.Cell:
					editor = this.CellEditor;
					break;

				case KeyboardFocusedObject.TabItem:
					editor = this.TabItemEditor;
					break;

				case KeyboardFocusedObject.None:
					return true;

				default:
					return true;
			}

			if (editor.ExitEditMode(true, applyChanges))
			{
				this.SetKeyboardFocusedObject(KeyboardFocusedObject.None);
				return true;
			}

			return false;
		}
		/// <summary>
		/// Walks from the root element to the spreadsheet area and asks it for the cell editor's
		/// element; null means the element tree is not built yet.
		/// </summary>
		internal EmbeddableUIElementBase GetCellEditorElement()
		{
			UltraSpreadsheetUIElement ultraSpreadsheetUIElement = this.UIElement;
			if (ultraSpreadsheetUIElement == null)
				return null;

			SpreadsheetAreaUIElement spreadsheetAreaUIElement = ultraSpreadsheetUIElement.GetDescendant(typeof(SpreadsheetAreaUIElement)) as SpreadsheetAreaUIElement;

			if (spreadsheetAreaUIElement == null)
				return null;

			return spreadsheetAreaUIElement.GetCellEditorElement();
		}
		/// <summary>
		/// Fills the given object with the font of the text being edited; it throws unless the cell
		/// editor is in edit mode. With useFirstCharacterOnly, an attribute the editor leaves as
		/// Default falls back to the cell format's resolved value. Otherwise it stays Default, or
		/// -1 for height and null for color. Example: Bold is Default in the editor and
		/// FontBoldResolved is True; the result is True in first-character mode and Default
		/// otherwise.
		/// </summary>
		internal void GetEditModeWorkbookFontInfo(EditModeWorkbookFontInfo editModeWorkbookFontInfo, bool useFirstCharacterOnly = true)
		{
			if (!((EmbeddableEditorBase)CellEditor).IsInEditMode)
				throw new NotSupportedException();

			WorksheetCellFormatData format = this.Implementation.CellEditManager.EditInfo.Format;
			StyleInfo currStyle = CellEditor.EditInfo.ResolveCurrStyleInfo(true, useFirstCharacterOnly);
			AppearanceBase appearance = currStyle.Appearance;

			editModeWorkbookFontInfo.Bold		    = SpreadsheetUtilities.ConvertToExcelDefaultableBoolean(appearance.FontData.Bold,      useFirstCharacterOnly ? format.FontBoldResolved : ExcelDefaultableBoolean.Default); 
            editModeWorkbookFontInfo.Italic		    = SpreadsheetUtilities.ConvertToExcelDefaultableBoolean(appearance.FontData.Italic,    useFirstCharacterOnly ? format.FontItalicResolved : ExcelDefaultableBoolean.Default); 
            editModeWorkbookFontInfo.Strikeout	    = SpreadsheetUtilities.ConvertToExcelDefaultableBoolean(appearance.FontData.Strikeout, useFirstCharacterOnly ? format.FontStrikeoutResolved : ExcelDefaultableBoolean.Default); 

			// True and False map to single underline and no underline; Default defers to the cell
			// format only in first-character mode.
			switch ( appearance.FontData.Underline )
			{
				case DefaultableBoolean.True:
					editModeWorkbookFontInfo.UnderlineStyle = FontUnderlineStyle.Single;
					break;

				case DefaultableBoolean.False:
					editModeWorkbookFontInfo.UnderlineStyle = FontUnderlineStyle.None;
					break;

				case DefaultableBoolean.Default:
					editModeWorkbookFontInfo.UnderlineStyle = useFirstCharacterOnly ? format.FontUnderlineStyleResolved : FontUnderlineStyle.Default;
					break;
			}

			// A specific underline style on the formatted text wins over the plain underline flag
			// above, so it is applied after the switch.
			if ( currStyle.UnderlineStyle != Infragistics.Win.FormattedLinkLabel.UnderlineStyle.Default )
				editModeWorkbookFontInfo.UnderlineStyle = SpreadsheetUtilities.ToFontUnderlineStyle(currStyle.UnderlineStyle);

			// Only subscript and superscript carry over; None and the legacy Top, Middle and
			// Bottom values all mean plain baseline text.
			switch (currStyle.VerticalAlignment)
			{
				case VerticalAlignment.Subscript:
					editModeWorkbookFontInfo.SuperscriptSubscriptStyle = FontSuperscriptSubscriptStyle.Subscript;
					break;

				case VerticalAlignment.Superscript:
					editModeWorkbookFontInfo.SuperscriptSubscriptStyle = FontSuperscriptSubscriptStyle.Superscript;
					break;

				// VerticalAlignment.Top, VerticalAlignment.Bottom, VerticalAlignment.Middle are obsolete.
				#pragma warning disable 0618
				case VerticalAlignment.None:
				case VerticalAlignment.Top:
				case VerticalAlignment.Middle:
				case VerticalAlignment.Bottom:
				#pragma warning restore 0618
					editModeWorkbookFontInfo.SuperscriptSubscriptStyle = FontSuperscriptSubscriptStyle.None;
					break;

				case VerticalAlignment.Default:
					editModeWorkbookFontInfo.SuperscriptSubscriptStyle = useFirstCharacterOnly ? format.FontSuperscriptSubscriptStyleResolved : FontSuperscriptSubscriptStyle.Default;
					break;
			}

			string fontName = appearance.FontData.Name;
			// A missing font name stays null or empty unless the first-character mode allows
			// falling back to the cell format's font name.
			if (string.IsNullOrEmpty(fontName) && useFirstCharacterOnly)
				fontName = format.FontNameResolved;

			editModeWorkbookFontInfo.Name = fontName;

			float fontSizePoints = currStyle.FontSize.Size;
			// float.MinValue marks a size the editor did not set. A set size is converted from
			// points to twips at the sheet's zoom level, and the result is rounded up, so a value
			// such as 220.4 twips becomes 221.
			if (fontSizePoints != float.MinValue)
			{
				editModeWorkbookFontInfo.Height = (int)Math.Ceiling(SpreadsheetUtilities.ConvertPointsToTwips(fontSizePoints, Implementation.SheetManager.ZoomLevel));
			}
			else
			{
				// A height of -1 reports that no height applies when the caller is not in
				// first-character mode.
				editModeWorkbookFontInfo.Height = useFirstCharacterOnly ? format.FontHeightResolved : -1;
			}

			// Color precedence: an explicit spreadsheet color string on the text, then in
			// first-character mode the appearance fore color, then the cell format's resolved font
			// color.
			if (!string.IsNullOrEmpty(currStyle.Spreadsheet_ColorData))
			{
				editModeWorkbookFontInfo.ColorInfo = SpreadsheetUtilities.ParseColorInfo(currStyle.Spreadsheet_ColorData);
			}
			else if (useFirstCharacterOnly)
			{
				Color color = appearance.ForeColor;

				if (!color.IsEmpty)
					editModeWorkbookFontInfo.ColorInfo = new WorkbookColorInfo(color);
				else
					editModeWorkbookFontInfo.ColorInfo = format.FontColorInfoResolved;
			}
			else
			{
				editModeWorkbookFontInfo.ColorInfo = null;
			}
		}

		/// <summary>
		/// Returns null when the cell editor has no element being edited; otherwise it searches
		/// that element's descendants for the formatted text element.
		/// </summary>
		internal Infragistics.Win.FormattedLinkLabel.FormattedTextUIElement GetFormattedTextElementForTheInPlaceEditor()
		{
			Infragistics.Win.FormattedLinkLabel.FormattedLinkEmbeddableUIElement value = CellEditor.ElementBeingEdited;
			if (value == null)
			{
				return null;
			}
			return value.GetDescendant(typeof(Infragistics.Win.FormattedLinkLabel.FormattedTextUIElement)) as Infragistics.Win.FormattedLinkLabel.FormattedTextUIElement;
		}

		private KeyboardFocusedObject GetKeyboardFocusedObjectFromEditor(EmbeddableUIElementBase embeddableElem)
		{
			return GetKeyboardFocusedObjectFromEditor(embeddableElem.Editor);
		}

		/// <summary>
		/// Matches by reference against the four editors; any other editor maps to None, which
		/// makes EnterEditModeOnEditor skip closing the other editors.
		/// </summary>
		private KeyboardFocusedObject GetKeyboardFocusedObjectFromEditor(EmbeddableEditorBase editor)
		{
			if (editor == this.CellEditor)
				return KeyboardFocusedObject.Cell;

			if (editor == this.FormulaTextBoxEditor)
				return KeyboardFocusedObject.FormulaTextBox;

			if (editor == this.NameBoxEditor)
				return KeyboardFocusedObject.NameBox;

			if (editor == this.TabItemEditor)
				return KeyboardFocusedObject.TabItem;

			return KeyboardFocusedObject.None;
		}

		/// <summary>
		/// Finds the tab item element whose context is the tab's worksheet and returns the
		/// embeddable element inside it. It returns null at the first missing level. The local
		/// variable named spreadsheetAreaElement holds the tab item area element.
		/// </summary>
		internal EmbeddableUIElementBase GetTabItemEditElement(SpreadsheetTabInfo tab)
		{
			UltraSpreadsheetUIElement mainElement = this.UIElement;
			if (mainElement == null)
				return null;

			// get the tab area
			UIElement spreadsheetAreaElement = mainElement.GetDescendant(typeof(TabItemAreaUIElement));

			if (spreadsheetAreaElement == null)
				return null;

			UIElement tabItemElement = spreadsheetAreaElement.GetDescendant(typeof(TabItemUIElement), tab.Worksheet);

			if (tabItemElement == null)
				return null;

			return tabItemElement.GetDescendant(typeof(EmbeddableUIElementBase)) as EmbeddableUIElementBase;
		}

		/// <summary>
		/// When hooking, the handlers are first removed, so calling this twice does not subscribe
		/// twice. Removing works with freshly created delegates because delegates compare equal
		/// when they have the same target and method. Each editor also gets its own extra event:
		/// the formula text box its button check-state change, the name box its committed
		/// selection, and the cell editor its edit-state change.
		/// </summary>
		internal void HookIntoEditor(EmbeddableEditorBase editor, bool hook)
		{
			if (hook)
			{
				this.HookIntoEditor(editor, false);

				editor.KeyDown += new KeyEventHandler(editor_KeyDown);
				editor.KeyUp += new KeyEventHandler(editor_KeyUp);
				editor.KeyPress += new KeyPressEventHandler(editor_KeyPress);

				if (editor == this.FormulaTextBoxEditor)
				{
					((EmbeddableEditorButtonBase)this.FormulaTextBoxEditor).AfterEditorButtonCheckStateChanged += this.FormulaTextBoxEditor_AfterEditorButtonCheckStateChanged;
				}
				else if (editor == this.NameBoxEditor)
				{
					EditorWithCombo nameBoxEditorWithCombo = (EditorWithCombo)editor;

					// We should respond to the change in selection item.
					//
					nameBoxEditorWithCombo.SelectionChangeCommitted += this.nameBoxEditor_SelectionChangeCommitted;
				}
				else if (editor == this.CellEditor)
				{
					CellEditor.EditStateChanged += new EditStateChangedEventHandler(this.CellEditor_EditStateChanged);
				}

				// We should respond to the value change events.
				//
				editor.ValueChanged += editor_ValueChanged;

				editor.BeforeEnterEditMode += new CancelEventHandler(this.editor_BeforeEnterEditMode);
				editor.BeforeExitEditMode += new BeforeExitEditModeEventHandler(this.editor_BeforeExitEditMode);
				editor.AfterEnterEditMode += new EventHandler(this.editor_AfterEnterEditMode);
				editor.AfterExitEditMode += new EventHandler(this.editor_AfterExitEditMode);
			}
			else
			{
				editor.KeyDown -= new KeyEventHandler(editor_KeyDown);
				editor.KeyUp -= new KeyEventHandler(editor_KeyUp);
				editor.KeyPress -= new KeyPressEventHandler(editor_KeyPress);

				if (editor == this.FormulaTextBoxEditor)
				{
					((EmbeddableEditorButtonBase)this.FormulaTextBoxEditor).AfterEditorButtonCheckStateChanged -= this.FormulaTextBoxEditor_AfterEditorButtonCheckStateChanged;
				}
				else if (editor == this.NameBoxEditor)
				{
					EditorWithCombo nameBoxEditorWithCombo = (EditorWithCombo)editor;

					// We should respond to the change in selection item.
					//
					nameBoxEditorWithCombo.SelectionChangeCommitted -= this.nameBoxEditor_SelectionChangeCommitted;
				}
				else if (editor == this.CellEditor)
				{
					CellEditor.EditStateChanged -= new EditStateChangedEventHandler(this.CellEditor_EditStateChanged);
				}

				editor.ValueChanged -= new EventHandler(this.editor_ValueChanged);
				editor.BeforeEnterEditMode -= new CancelEventHandler(this.editor_BeforeEnterEditMode);
				editor.BeforeExitEditMode -= new BeforeExitEditModeEventHandler(this.editor_BeforeExitEditMode);
				editor.AfterEnterEditMode -= new EventHandler(this.editor_AfterEnterEditMode);
				editor.AfterExitEditMode -= new EventHandler(this.editor_AfterExitEditMode);
			}
		}
		private void HookNameBoxItemsNotifications(bool hook)
		{
			// The name box items are cast to INotifyCollectionChanged through object. Hook and
			// unhook calls must be paired, or the handler stays attached or is attached twice.
			INotifyCollectionChanged changeNotifier = (INotifyCollectionChanged)(object)this.Implementation.NameBoxItems;

			if (hook)
			{
				changeNotifier.CollectionChanged += new NotifyCollectionChangedEventHandler(this.NameBoxItems_CollectionChanged);
			}
			else
			{
				changeNotifier.CollectionChanged -= new NotifyCollectionChangedEventHandler(this.NameBoxItems_CollectionChanged);
			}
		}
		internal int HorizontalScrollBarHeightResolved
		{
			get
			{
				// Resolved from this control's scrollbar look and component role, so a scrollbar
				// look can change the height.
				return Infragistics.Win.UltraWinScrollBar.ScrollBarLook.GetHorizontalScrollBarHeightResolved(this.scrollbarLook, this.ComponentRole);
			}
		}
		internal Size MeasureString(Graphics gr, string text, Font font, int maxWidth)
		{
			SizeF size = this.MeasureStringF(gr, text, font, maxWidth);
			// Rounds each dimension up so measured text is not clipped; for example 10.2 by 13.6
			// becomes 11 by 14.
			return Size.Ceiling(size);
		}
		internal SizeF MeasureStringF(Graphics gr, string text, Font font, int maxWidth, StringFormat sf = null, GdiDrawStringFlags gdiDrawFlags = GdiDrawStringFlags.None, TextOrientationInfo textOrientation = null)
		{
			// An explicit TextRenderingMode forces GDI or GDI+; any other mode leaves the caller's
			// flags as passed.
			switch (TextRenderingMode)
			{
				case TextRenderingMode.GDI:
					gdiDrawFlags |= GdiDrawStringFlags.ForceGdi;
					break;
				case TextRenderingMode.GDIPlus:
					gdiDrawFlags |= GdiDrawStringFlags.ForceGdiPlus;
					break;
			}

			// Only the width limits layout; the zero height is passed as-is. A negative maxWidth
			// is clamped to zero width.
			RectangleF layoutRect = new RectangleF(0, 0, maxWidth, 0);

			if (maxWidth < 0)
				layoutRect.Width = 0;

			DrawStringParameters dp = new DrawStringParameters(gr, text, font, null, layoutRect, sf, gdiDrawFlags, textOrientation);

			return DrawUtility.MeasureString(ref dp);
		}
		internal void OnKeyDownForwarded(KeyEventArgs e)
		{
			// These three methods let internal callers raise the control's protected key events,
			// and so run the control's own key handling, from outside the class.
			this.OnKeyDown(e);
		}
		internal void OnKeyPressForwarded(KeyPressEventArgs e)
		{
			this.OnKeyPress(e);
		}
		internal void OnKeyUpForwarded(KeyEventArgs e)
		{
			this.OnKeyUp(e);
		}
		/// <summary>
		/// Invoked when a property has changed.
		/// </summary>
		/// <param name="e"></param>
		protected override void OnPropertyChanged(PropertyChangedEventArgs e)
		{
			// While this flag is set, the change is dropped entirely: no caches are cleared, no
			// elements are dirtied and the base class is not notified.
			if (this.preventPropChangeNotification)
				return;

			if (e.ChangeInfo.PropId is PropertyIds)
			{
				PropertyIds idToTest = (PropertyIds)e.ChangeInfo.PropId;

				// The BorderStyle and ImageTransparentColor affect the resolved appearances.
				// 
				if (idToTest == PropertyIds.BorderStyle || idToTest == PropertyIds.ImageTransparentColor)
				{
					// Border style and image transparent color feed into resolved appearances, so
					// the cached resolved values are cleared.
					StyleUtils.DirtyCachedPropertyVals(this);
				}
			}
			else if (e.ChangeInfo.PropId is UltraControlPropIds)
			{
				UltraControlPropIds idToTest = (UltraControlPropIds)e.ChangeInfo.PropId;

				// Release any cached graphics resources when the DPI scaling changes.
				//
				if (idToTest == UltraControlPropIds.DpiScalingFactor)
				{
					// A DPI scaling change releases the sheet manager's cached graphics resources
					// so they are rebuilt at the new scale.
					if (this.Implementation.SheetManager != null)
					{
						this.Implementation.SheetManager.ReleaseResources();
					}
				}
			}

			// Every change that reaches this line dirties the child elements before the base class
			// raises its notification.
			this.SafeDirtyChildElements(true);
			base.OnPropertyChanged(e);
		}
		private void OnSubObjectPropChanged(Infragistics.Shared.PropChangeInfo pci)
		{
			// Sub-object changes are ignored while the control is initializing.
			if (this.IsInitializing)
				return;

			// Maps the changed sub-object to the control property that owns it; a null change info
			// gives a null source and is ignored.
			object source = null != pci ? pci.Source : null;
			PropertyIds? changedPropId = null;
			if (source == this.formulaBar)
			{
				changedPropId = PropertyIds.FormulaBar;
			}
			else if (source == this.spreadsheetLook)
			{
				changedPropId = PropertyIds.SpreadsheetLook;
			}
			else if (source == this.scrollbarLook)
			{
				changedPropId = PropertyIds.ScrollBarLook;
			}
			else if (source == this.appearances)
			{
				changedPropId = PropertyIds.Appearances;
			}

			// Checked after the other sources, so a change from the root appearance is reported as
			// Appearance.
			if (null != this.appearanceHolder && this.appearanceHolder.HasAppearance && source == this.appearanceHolder.RootAppearance)
				changedPropId = PropertyIds.Appearance;

			// No need to do any invalidations if the property changed is not of interest.
			if (null == changedPropId)
				return;

			if (changedPropId.HasValue)
			{
				switch (changedPropId.Value)
				{
					case PropertyIds.FormulaBar:
						// The nested property id is read as a formula bar property id; only the
						// border styles, Expanded, Visible and NameBoxWidth cause extra work.
						FormulaBarPropertyIds iFormulaBarProperty = (FormulaBarPropertyIds)pci.PropId;

						switch (iFormulaBarProperty)
						{
							case FormulaBarPropertyIds.BorderStyle:
							case FormulaBarPropertyIds.BorderStyleNameBox:
							case FormulaBarPropertyIds.BorderStyleButtonsArea:
							case FormulaBarPropertyIds.BorderStyleFormulaTextBox:
								StyleUtils.DirtyCachedPropertyVals(this);
								break;

							case FormulaBarPropertyIds.Expanded:
								{
									// Keeps the expansion button's checked state in step with the
									// FormulaBar.Expanded property.
									StateEditorButton button = (StateEditorButton)((EmbeddableEditorButtonBase)this.FormulaTextBoxEditor).ButtonsRight["FormulaTextBoxExpansionButton"];
									button.Checked = this.FormulaBar.Expanded;
								}
								break;

							case FormulaBarPropertyIds.Visible:
								this.Implementation.IsFormulaBarVisible = this.FormulaBar.Visible;
								this.SafeDirtyChildElements(true);
								break;

							case FormulaBarPropertyIds.NameBoxWidth:
								// The new width is pushed to the Implementation object, the
								// formula bar element is dirtied, and the name box drop-down's
								// preferred size is checked again.
								this.Implementation.NameBoxWidth = this.FormulaBar.NameBoxWidth;
								this.FormulaBar.SafeDirtyFormulaBarUIElement(true);

								this.VerifyNameBoxValueListPreferredSize();
								break;
						}
						break;

					case PropertyIds.SpreadsheetLook:
						StyleUtils.DirtyCachedPropertyVals(this);
						break;

					case PropertyIds.Appearance:
						// cause the font metrics to be recalculated
						this.DirtyFontMetrics();
						break;
				}
			}

			// Listeners receive the owning property id together with the original change info, so
			// the nested change is still visible to them.
			this.NotifyPropChange((Enum)changedPropId, pci);
		}
		public bool PerformAction(UltraSpreadsheetAction action)
		{
			// The public overload passes no command parameter.
			return this.PerformAction(action, null);
		}
		internal bool PerformAction(UltraSpreadsheetAction action, object commandParameter)
		{
			// There are two gates: the key action mappings must allow the action in the control's
			// current state, and the Implementation object must accept the command. Its state is
			// computed for this command and parameter. The method returns true only when the
			// command was executed.
			if (this.KeyActionMappings.IsActionAllowed(action, (long)CurrentState))
			{
				var performCommand = (Infragistics.Controls.Grids.Core.SpreadsheetCommandType)action;
				var state = this.Implementation.GetCurrentState(performCommand, commandParameter);
				if (this.Implementation.CanExecuteCommand(performCommand, commandParameter, state, true))
				{
					this.Implementation.ExecuteCommand(performCommand, commandParameter, null, state);
					return true;
				}
			}

			return false;
		}

		private void PerformActionOnCellEditor(FormattedLinkEditorAction action)
		{
			// Same edit-mode precondition as the other cell-editor helpers.
			if (!((EmbeddableEditorBase)this.CellEditor).IsInEditMode)
				throw new NotSupportedException();

			this.CellEditor.EditInfo.PerformAction(action);
		}

		internal void PerformButtonClick(TabAreaButtonType tabAreaButtonType)
		{
			// A tab area button that maps to no action does nothing. A mapped action runs without
			// consulting KeyActionMappings or CanExecuteCommand.
			UltraSpreadsheetAction? action = SpreadsheetUtilities.GetSpreadsheetAction(tabAreaButtonType);

			if (action != null)
			{
				this.Implementation.ExecuteCommand((Infragistics.Controls.Grids.Core.SpreadsheetCommandType)action.Value, null, null);
			}
		}

		internal void PerformSelectAllButtonClick()
		{
			// Delegates to the sheet manager, which selects all cells of the current sheet.
			this.Implementation.SheetManager.SelectAllCells();
		}
	}
}
