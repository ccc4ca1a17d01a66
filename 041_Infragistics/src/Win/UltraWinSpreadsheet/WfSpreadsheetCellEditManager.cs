/*
 * Connects the shared spreadsheet cell-editing logic to a WinForms UltraSpreadsheet, using the
 * control's FormattedLinkEditor as the in-place editor. When editing starts, the cell value is
 * turned into formatted markup at the current zoom and given to the control. Vertical alignment is
 * then copied onto the edit element, and any initial typed text is applied later through the
 * message queue. Undo, redo and clipboard commands go to the editor and then resync the formula
 * bar. Caret placement is done by sending a synthetic left mouse-down to the element under the
 * point.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Controls;
using Infragistics.Controls.Grids.Core;
using Infragistics.Documents.Excel;
using Infragistics.Win.FormattedLinkLabel;
using Infragistics.Win.UltraWinSpreadsheet.UIElements;

namespace Infragistics.Win.UltraWinSpreadsheet
{
	/// <summary>
	/// The generic argument fixes the editor type that the base class hands to TryGetEditor and
	/// ExecuteCommandOverride.
	/// </summary>
	internal class WfSpreadsheetCellEditManager : SpreadsheetCellEditManager<FormattedLinkEditor>
	{
		private readonly UltraSpreadsheet _control;


		#region Constructor

		internal WfSpreadsheetCellEditManager( UltraSpreadsheet control )
			: base( control.Implementation )
		{
			_control = control;
		}

		#endregion Constructor

		#region Base Overrides

		#region CanRedo

		internal override bool CanRedo
		{
			get
			{
				FormattedLinkEditor editor;
				// Is false when no editor can be obtained; otherwise it tests the CanRedo bit of
				// the editor's state flags.
				return this.TryGetEditor( out editor ) && ( editor.CurrentState & FormattedLinkEditorStates.CanRedo ) == FormattedLinkEditorStates.CanRedo;
			}
		} 

		#endregion // CanRedo

		#region CanUndo

		internal override bool CanUndo
		{
			get
			{
				FormattedLinkEditor editor;
				// Same pattern as CanRedo, but tests the CanUndo bit.
				return this.TryGetEditor( out editor ) && ( editor.CurrentState & FormattedLinkEditorStates.CanUndo ) == FormattedLinkEditorStates.CanUndo;
			}
		} 

		#endregion // CanUndo

		#region Editor

		protected override FormattedLinkEditor Editor
		{
			get
			{
				return _control.CellEditor;
			}
		} 

		#endregion // Editor

		#region IsCapableOfEditMode

		protected override bool IsCapableOfEditMode
		{
			get
			{
				// Editing waits until the control's window handle exists, since the editor and
				// BeginInvoke both need a live window.
				return _control.IsHandleCreated;
			}
		}

		#endregion // IsCapableOfEditMode

		#region GetBaseFont

		internal Font GetBaseFont()
		{

			// The cast expects the owner's render cache to be a WfSpreadsheetRenderCache, and an
			// explicit cast throws on any other type. The font is the metrics-provider font for
			// the edited cell's format.
			return ( ( WfSpreadsheetRenderCache )this.SheetManager.OwnerState.RenderCache ).GetWinFormsTextMetricsProviderFont( this.EditInfo.Format );
		} 

		#endregion // GetBaseFont

		#region UpdateEditModeFontInternal

		internal void UpdateEditModeFontInternal()
		{
			this.UpdateEditModeFont();
		}

		#endregion // UpdateEditModeFontInternal

		#endregion // Base Overrides

		#region Base Members

		internal override void UpdateFormulaText()
		{
			// While the control is in edit mode the formula bar is left alone, so the active
			// cell's text only overwrites it when no edit is in progress.
			if ( !_control.IsInEditMode )
				_control.FormulaTextBoxValue = this.GetActiveCellTextForFormulaBar();
		}

		#endregion // Base Members

		#region Methods

		#region Private/Internal

		#region OnEnteredEditMode

		/// <summary>
		/// A typed delegate lets BeginInvoke marshal the single string argument to the control's
		/// handler.
		/// </summary>
		private delegate void SetInitialCellTextAfterEnteringEditModeDelegate( string initialText );

		protected override void OnEnteredEditMode( string initialText, bool disableArrowKeyNavigation, 
			bool skipShiftFocus, bool preserveStateForIme )
		{
			SpreadsheetCell editCell = this.EditCell;
			// A FormattedString keeps its character runs. Any other value is first converted to
			// its edit text, using the worksheet and the cell format.
			object cellValue = SheetManager.GetCellValue( editCell );

			FormattedString formattedString = cellValue as FormattedString;
			if ( formattedString != null )
			{
				IGTextAlignment textAlignment = Infragistics.Controls.Grids.Core.SpreadsheetUtilities.ToIGTextAlignment( EditInfo.ValueInfo.HorizontalAlignment );
				SpreadsheetCellEditInfo editInfo = this.EditInfo;
				IGFormattedTextDocument document = Infragistics.Controls.Grids.Core.SpreadsheetUtilities.CreateFormattedTextDocument( formattedString, textAlignment, editInfo.Format, editInfo.IsVisitedHyperlink );
				// Both branches build markup at the sheet's current zoom and assign it to the
				// control's CellValue before the editor enters edit mode.
				var text = SpreadsheetUtilities.CreateFormattedText( document, _control.Workbook, this.SheetManager.ZoomLevel, true );
				_control.CellValue = text;
			}
			else
			{
				string editText = Infragistics.Controls.Grids.Core.SpreadsheetUtilities.GetEditText( cellValue, this.SheetManager.Worksheet, EditInfo.Format );
				IGTextAlignment textAlignment = Infragistics.Controls.Grids.Core.SpreadsheetUtilities.ToIGTextAlignment( EditInfo.ValueInfo.HorizontalAlignment );
				SpreadsheetCellEditInfo editInfo = this.EditInfo;
				IGFormattedTextDocument document = Infragistics.Controls.Grids.Core.SpreadsheetUtilities.CreateFormattedTextDocument( editText, _control.Workbook, textAlignment, editInfo.Format, editInfo.IsVisitedHyperlink );
				var text = SpreadsheetUtilities.CreateFormattedText( document, _control.Workbook, this.SheetManager.ZoomLevel, true );
				_control.CellValue = text;
			}

			// The argument is the negation of skipShiftFocus, so focus moves to the editor unless
			// the caller asked to skip it.
			_control.EnsureCellEditorInEditMode( !skipShiftFocus );

			// The element can be null, for example when the editor has not created it yet; in that
			// case the alignment is not set.
			var editElement = _control.GetFormattedTextElementForTheInPlaceEditor();
			if ( editElement != null )
			{
				VerticalCellAlignment verticalAlignment = this.EditInfo.ValueInfo.VerticalAlignment;
				switch ( verticalAlignment )
				{
					case VerticalCellAlignment.Default:
					case VerticalCellAlignment.Top:
					case VerticalCellAlignment.Center:
					case VerticalCellAlignment.Bottom:
						// These four alignments apply the converted value and clear the
						// distribution.
						editElement.DefaultVerticalAlignment = SpreadsheetUtilities.ConvertToVAlign( verticalAlignment );
						editElement.VerticalDistribution = null;
						break;
					case VerticalCellAlignment.Distributed:
						// Distributed and Justify set only the distribution and leave
						// DefaultVerticalAlignment as it was.
						editElement.VerticalDistribution = VerticalDistribution.Distributed;
						break;
					case VerticalCellAlignment.Justify:
						editElement.VerticalDistribution = VerticalDistribution.Justify;
						break;
				}
			}


			if ( initialText != null )
			{
				// We need to delay setting the initial cell text until after the Editor has processed it's
				// handling of it's CharHandler which will happen when processed via BeginInvoke.
				_control.BeginInvoke( ( SetInitialCellTextAfterEnteringEditModeDelegate )_control.SetInitialCellTextAfterEnteringEditMode, initialText );
			}
			else
			{
				if ( !preserveStateForIme )
				{
					// Verifying child elements first makes sure the editor's element exists before
					// SelectAll runs. This path is skipped while IME state must be kept.
					_control.UIElement.VerifyChildElements();

					FormattedLinkEditor formattedLinkEditor;

					if ( this.TryGetEditor( out formattedLinkEditor ) )
						formattedLinkEditor.PerformAction( FormattedLinkEditorAction.SelectAll, false, false );
				}
			}
		}

		#endregion // OnEnteredEditMode

		#region CreateEditFont

		protected override EditModeWorkbookFont CreateEditFont()
		{
			return new WfEditModeWorkbookFont( this );
		} 

		#endregion // CreateEditFont

		#region CalculatePreferredWidth

		protected override double CalculatePreferredEditorWidth()
		{
			var control = this.Control;
			// The editor reports its preferred pixel size at the current zoom. Four pixels are
			// removed, the result is scaled back to unzoomed units, and the left and right indents
			// are added. Example: 204 px at zoom 2 gives (204 - 4) / 2 = 100, and with indents 3
			// and 0 that is 103.
			Size size = control.CellEditor.GetSize( control.CellEditorOwner, control.cellEditorOwnerContext, false, true, false );
			size.Width -= 4;
			double preferredWidth = ((double)size.Width) / this.SheetManager.ZoomLevel;
			preferredWidth += this.EditInfo.ValueInfo.LeftIndent + this.EditInfo.ValueInfo.RightIndent;
			return preferredWidth;
		} 

		#endregion // CalculatePreferredWidth

		#region BringEditCellIntoView

		protected override void OnBringEditCellIntoView()
		{
			// Bringing the cell into view only needs the UI element tree rebuilt, so the editor
			// element follows the new scroll position.
			_control.UIElement.VerifyChildElements();
		} 

		#endregion // BringEditCellIntoView

		#region CanEnterEditMode

		protected override bool CanEnterEditMode(SpreadsheetPane pane)
		{
			// Every pane is accepted here; any other limits are left to the base class.
			return true;
		}

		#endregion // CanEnterEditMode

		#region ExecuteCommandOverride

		protected override bool ExecuteCommandOverride( SpreadsheetCommandType command, FormattedLinkEditor editor )
		{
			// Each of the five editor-level commands is performed by the editor itself and then
			// resyncs the formula bar, because the edit text may have changed. All other commands
			// fall through to the base.
			switch ( command )
			{
				case SpreadsheetCommandType.Undo:
					editor.PerformAction( FormattedLinkEditorAction.Undo, false, false );
					_control.SynchFormulaTextBoxToCellSelectionifNeeded();
					return true;
				case SpreadsheetCommandType.Redo:
					editor.PerformAction( FormattedLinkEditorAction.Redo, false, false );
					_control.SynchFormulaTextBoxToCellSelectionifNeeded();
					return true;
				case SpreadsheetCommandType.Cut:
					editor.PerformAction( FormattedLinkEditorAction.Cut, false, false );
					_control.SynchFormulaTextBoxToCellSelectionifNeeded();
					return true;
				case SpreadsheetCommandType.Copy:
					editor.PerformAction( FormattedLinkEditorAction.Copy, false, false );
					_control.SynchFormulaTextBoxToCellSelectionifNeeded();
					return true;
				case SpreadsheetCommandType.Paste:
					editor.PerformAction( FormattedLinkEditorAction.Paste, false, false );
					_control.SynchFormulaTextBoxToCellSelectionifNeeded();
					return true;
			}

			return base.ExecuteCommandOverride( command, editor );
		} 

		#endregion // ExecuteCommandOverride

		#region CanExecuteCommandOverride

		protected override bool CanExecuteCommandOverride( SpreadsheetCommandType command, FormattedLinkEditor editor )
		{
			return base.CanExecuteCommandOverride( command, editor );
		} 

		#endregion // CanExecuteCommandOverride

		#region GetCurrentValueOverride

		protected override ISpreadsheetEditorValue GetCurrentValueOverride()
		{
			var control = this.Control;
			// The value combines the editor, its owner and context with the cell format, the base
			// font and the zoom, so that the base class can read the edited content.
			return new SpreadsheetEditorValue(control.CellEditor, control.CellEditorOwner, control.cellEditorOwnerContext, this.EditInfo.Format, this.GetBaseFont(), this.SheetManager.ZoomLevel);
		}

		#endregion // GetCurrentValueOverride

		#region OnExitedEditMode

		protected override void OnExitedEditMode()
		{
			_control.CellEditor.ExitEditMode( true, false );
		}

		#endregion // OnExitedEditMode

		#region InitializeNotInEditCellValue

		/// <summary>
		/// Intentionally empty: a cell that is not in edit mode has no editor value to set up.
		/// </summary>
		internal override void InitializeNotInEditCellValue()
		{
		} 

		#endregion // InitializeNotInEditCellValue

		#region PositionCaret

		internal override void PositionCaret( PointF relativePt, bool captureMouse )
		{
			UltraSpreadsheetUIElement uiElement = _control.UIElement;
			// Each missing piece (disposed UI, no pane, no pane element, no editor, no edit
			// element) ends the method silently.
			if ( uiElement == null || uiElement.Disposed )
				return;

			uiElement.VerifyChildElements();
			SpreadsheetPane pane = PaneForEditor;
			if ( pane == null )
				return;

			SpreadsheetPaneUIElement paneElement = (SpreadsheetPaneUIElement)pane.Panel;

			if ( paneElement == null )
				return;

			FormattedLinkEditor formattedLinkEditor;
			if ( !this.TryGetEditor( out formattedLinkEditor ) )
				return;

			FormattedLinkEmbeddableUIElement editElement = formattedLinkEditor.ElementBeingEdited;
			if ( editElement == null )
				return;

			// relativePt is relative to the pane, so the pane element's origin is added to reach
			// control coordinates. The values are rounded half away from zero, so 10.5 becomes 11.
			int x = (int)Math.Round( relativePt.X + paneElement.Rect.X, MidpointRounding.AwayFromZero );
			int y = (int)Math.Round( relativePt.Y + paneElement.Rect.Y, MidpointRounding.AwayFromZero );

			var target = editElement.ElementFromPoint( new Point( x, y ) );
			if ( target != null )
			{
				// A single left-button click with zero wheel delta is built, which lets the
				// editor's own hit-testing place the caret.
				MouseEventArgs mea = new MouseEventArgs( MouseButtons.Left, 1, x, y, 0 );

				UIElement capture = null;

				target.OnMouseDown( mea, false, ref capture );

				// If the target asked for mouse capture during the mouse-down, the control element
				// grants it so that a following drag can extend the selection.
				if ( capture != null )
					uiElement.ControlElement.CaptureMouseForElement( capture );
			}
		} 

		#endregion // PositionCaret

		#endregion // Private/Internal

		#region Public/Protected

		#region OnCellEditModeChanged

		/// <summary>
		/// Intentionally empty override; this class does nothing extra when the edit mode changes.
		/// </summary>
		internal override void OnCellEditModeChanged()
		{
		}

		#endregion // OnCellEditModeChanged

		#endregion // Public/Protected

		#endregion // Methods

		#region Properties

		public UltraSpreadsheet Control
		{
			get { return _control; }
		} 

		#endregion // Properties
	}
}
