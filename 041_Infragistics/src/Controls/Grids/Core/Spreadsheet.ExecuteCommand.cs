/*
 * Routes a single spreadsheet command to the code that carries it out: the sheet manager, the cell
 * edit manager, the undo manager or helpers on this class. A command passes through a fixed
 * sequence of gates before any work is done. The view can answer first, then CanExecuteCommand is
 * checked, then a cancellable executing event is raised, and then the cell edit manager gets the
 * first chance to consume the command. Only if none of these stop it does the large switch pick
 * the action. Synchronization is suspended around that work and resumed in a finally block, and an
 * executed event follows when the work ends without an early return. Commands that change the
 * workbook are mostly wrapped in ExecuteActionWithUndo with an operation label, while navigation,
 * selection and mode switches call the sheet manager or set properties directly.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.Drawing.Design;
using System.Drawing;
using System.Windows.Forms;
using Infragistics;
using Infragistics.Controls.Grids;
using Infragistics.Controls.Grids.Internal;
using Infragistics.Core;
using Infragistics.Documents;
using Infragistics.Documents.Excel;
using Infragistics.Editors;
using Infragistics.Microsoft.Win32;
using Infragistics.Portable.Runtime;
using Infragistics.Portable.UI;
using Infragistics.Scripting;
using Infragistics.Shared;
using Infragistics.Win;
using Infragistics.Win.Layout;
using Infragistics.Win.Printing;
using Infragistics.Win.Shared;
using Infragistics.Win.UltraWinSpreadsheet;
namespace Infragistics.Controls.Grids.Core
{
    /// <summary>
    /// Represents a spreadsheet
    /// </summary>
	internal partial class Spreadsheet
		: PropertyChangeNotifierExtended, IWidgetInternalObject
    {

		#region ExecuteCommand

		/// <summary>
		/// Returns the view's answer if it gives one, false when CanExecuteCommand rejects the
		/// command, true when a listener cancels it or when edit mode or the name box cannot be
		/// left, and otherwise whether the switch recognised the command. So true means the command
		/// was consumed, not that it changed anything. For example, a cancelled Copy returns true
		/// without copying, while a command with no case returns false after raising both events.
		/// </summary>
		internal bool ExecuteCommand(SpreadsheetCommandType command, object commandParameter, object sourceElement, LongValue currentState)
		{
			// The view can decide the whole command itself. A non-null result is returned at once,
			// before any check, event or synchronization change takes place.
			var beforeExecuteCommandResult = this.ViewResolved.BeforeExecuteCommand(command, commandParameter, sourceElement);
			if (beforeExecuteCommandResult.HasValue)
				return beforeExecuteCommandResult.Value;

			// The final true argument is passed only from here. A false result returns before
			// VerifyState runs and before either event is raised, so listeners see nothing for a
			// disabled command.
			if (!this.CanExecuteCommand(command, commandParameter, currentState, true))
				return false;

			// Runs after the command is known to be allowed and before listeners are told about
			// it. The executing event therefore sees the state this call leaves behind.
			this.VerifyState();

			// The args carry the raw command, parameter and source element, so a listener can
			// inspect exactly what was requested and set Cancel.
			SpreadsheetCommandExecutingEventArgs e = new SpreadsheetCommandExecutingEventArgs(command, commandParameter, sourceElement);
			this.OnActionExecuting(e);

			// A cancelled command counts as handled and returns true. Synchronization has not been
			// suspended yet, so nothing needs resuming, and OnActionExecuted is not raised.
			if (e.Cancel)
				return true;

			// Starts as true because every case except default handles its command. Only the
			// default branch clears it.
			bool handled = true;
			try
			{
				// Paired with ResumeSynchronization in the finally block, so every return inside
				// the try, and any exception thrown there, still resumes synchronization.
				this.SuspendSynchronization();

				// The cell edit manager is offered the command first, with false as its second
				// argument. If it returns true, the whole switch is skipped, handled stays true,
				// and the executed event is still raised after the finally block.
				if (!_cellEditManager.ExecuteCommand(command, false))
				{
					// If edit mode cannot be left for this command, the method returns true
					// without running it. The finally block still resumes synchronization, but
					// OnActionExecuted is skipped on this path.
					if (!this.TryExitEditModeBeforeCommand(command))
						return true;

					// Commands are not run while focus sits in the name box. Focus is moved back
					// to the view first.
					if (this.ViewResolved.IsInNameBox)
					{
						// Gives up and returns true, without raising OnActionExecuted, when Focus
						// reports failure or when the view still reports being in the name box
						// after focusing.
						if (!this.ViewResolved.Focus() || this.ViewResolved.IsInNameBox)
							return true;
					}

					// Each case forwards to one call, and many cases differ only in their
					// arguments. Boolean flags choose the variant, so reading the argument pattern
					// of a group is the quickest way to see how its cases relate.
					switch (command)
					{
						// The ActiveCell is read after the pane switch, so EnsureIsInView receives
						// the active cell as it stands once the next or previous pane is active.
						case SpreadsheetCommandType.ActivateNextPane:
							{
								_sheetManager.ActivateNextPane();
								this.EnsureIsInView(this.ActiveCell);
								break;
							}
						case SpreadsheetCommandType.ActivatePreviousPane:
							{
								_sheetManager.ActivatePreviousPane();
								this.EnsureIsInView(this.ActiveCell);
								break;
							}
						// MoveToAdjacentCell takes a direction, a navigation type and a flag. The
						// twelve cases from here to EdgeCellWithDataRight pass false, while the
						// matching Select cases further down pass true with the same direction and
						// type. For example, CellWithDataLeft becomes (Left, VisibleCellsWithData,
						// false) and SelectCellWithDataLeft becomes (Left, VisibleCellsWithData,
						// true).
						case SpreadsheetCommandType.CellBelow:
							{
								_sheetManager.MoveToAdjacentCell(Direction.Down, SpreadsheetCellNavigationType.VisibleCells, false);
								break;
							}
						case SpreadsheetCommandType.CellAbove:
							{
								_sheetManager.MoveToAdjacentCell(Direction.Up, SpreadsheetCellNavigationType.VisibleCells, false);
								break;
							}
						case SpreadsheetCommandType.CellLeft:
							{
								_sheetManager.MoveToAdjacentCell(Direction.Left, SpreadsheetCellNavigationType.VisibleCells, false);
								break;
							}
						case SpreadsheetCommandType.CellRight:
							{
								_sheetManager.MoveToAdjacentCell(Direction.Right, SpreadsheetCellNavigationType.VisibleCells, false);
								break;
							}
						// Same four directions as above, with VisibleCellsWithData as the
						// navigation type instead of VisibleCells.
						case SpreadsheetCommandType.CellWithDataBelow:
							{
								_sheetManager.MoveToAdjacentCell(Direction.Down, SpreadsheetCellNavigationType.VisibleCellsWithData, false);
								break;
							}
						case SpreadsheetCommandType.CellWithDataAbove:
							{
								_sheetManager.MoveToAdjacentCell(Direction.Up, SpreadsheetCellNavigationType.VisibleCellsWithData, false);
								break;
							}
						case SpreadsheetCommandType.CellWithDataLeft:
							{
								_sheetManager.MoveToAdjacentCell(Direction.Left, SpreadsheetCellNavigationType.VisibleCellsWithData, false);
								break;
							}
						case SpreadsheetCommandType.CellWithDataRight:
							{
								_sheetManager.MoveToAdjacentCell(Direction.Right, SpreadsheetCellNavigationType.VisibleCellsWithData, false);
								break;
							}
						// The third navigation type, EdgeVisibleCellsWithData, again in all four
						// directions.
						case SpreadsheetCommandType.EdgeCellWithDataBelow:
							{
								_sheetManager.MoveToAdjacentCell(Direction.Down, SpreadsheetCellNavigationType.EdgeVisibleCellsWithData, false);
								break;
							}
						case SpreadsheetCommandType.EdgeCellWithDataAbove:
							{
								_sheetManager.MoveToAdjacentCell(Direction.Up, SpreadsheetCellNavigationType.EdgeVisibleCellsWithData, false);
								break;
							}
						case SpreadsheetCommandType.EdgeCellWithDataLeft:
							{
								_sheetManager.MoveToAdjacentCell(Direction.Left, SpreadsheetCellNavigationType.EdgeVisibleCellsWithData, false);
								break;
							}
						case SpreadsheetCommandType.EdgeCellWithDataRight:
							{
								_sheetManager.MoveToAdjacentCell(Direction.Right, SpreadsheetCellNavigationType.EdgeVisibleCellsWithData, false);
								break;
							}
						// MoveToAdjacentPage uses the same trailing flag as MoveToAdjacentCell.
						// These four pass false, and the SelectCellPage cases pass true.
						case SpreadsheetCommandType.CellPageAbove:
							{
								_sheetManager.MoveToAdjacentPage(Direction.Up, false);
								break;
							}
						case SpreadsheetCommandType.CellPageBelow:
							{
								_sheetManager.MoveToAdjacentPage(Direction.Down, false);
								break;
							}
						case SpreadsheetCommandType.CellPageLeft:
							{
								_sheetManager.MoveToAdjacentPage(Direction.Left, false);
								break;
							}
						case SpreadsheetCommandType.CellPageRight:
							{
								_sheetManager.MoveToAdjacentPage(Direction.Right, false);
								break;
							}
						// NextCellWithinSelection takes only a direction and has no flag, so there
						// is no Select counterpart for these four cases.
						case SpreadsheetCommandType.CellInSelectionLeft:
							{
								_sheetManager.NextCellWithinSelection(Direction.Left);
								break;
							}
						case SpreadsheetCommandType.CellInSelectionRight:
							{
								_sheetManager.NextCellWithinSelection(Direction.Right);
								break;
							}
						case SpreadsheetCommandType.CellInSelectionAbove:
							{
								_sheetManager.NextCellWithinSelection(Direction.Up);
								break;
							}
						case SpreadsheetCommandType.CellInSelectionBelow:
							{
								_sheetManager.NextCellWithinSelection(Direction.Down);
								break;
							}
						// ScrollPage and ScrollItem move the view by a page or by one item in the
						// given direction. Neither takes a selection flag.
						case SpreadsheetCommandType.ScrollPageBelow:
							{
								_sheetManager.ScrollPage(Direction.Down);
								break;
							}
						case SpreadsheetCommandType.ScrollPageAbove:
							{
								_sheetManager.ScrollPage(Direction.Up);
								break;
							}
						case SpreadsheetCommandType.ScrollPageLeft:
							{
								_sheetManager.ScrollPage(Direction.Left);
								break;
							}
						case SpreadsheetCommandType.ScrollPageRight:
							{
								_sheetManager.ScrollPage(Direction.Right);
								break;
							}
						case SpreadsheetCommandType.ScrollDown:
							{
								_sheetManager.ScrollItem(Direction.Down);
								break;
							}
						case SpreadsheetCommandType.ScrollUp:
							{
								_sheetManager.ScrollItem(Direction.Up);
								break;
							}
						case SpreadsheetCommandType.ScrollLeft:
							{
								_sheetManager.ScrollItem(Direction.Left);
								break;
							}
						case SpreadsheetCommandType.ScrollRight:
							{
								_sheetManager.ScrollItem(Direction.Right);
								break;
							}
						// MoveToFirstCellInRow(flag, scrollable). Here the first argument is
						// false, and the SelectFirstCellInRow cases pass true in that position.
						// The second argument separates FirstCellInRow (false) from
						// FirstScrollableCellInRow (true).
						case SpreadsheetCommandType.FirstCellInRow:
							{
								_sheetManager.MoveToFirstCellInRow(false, false);
								break;
							}
						case SpreadsheetCommandType.FirstScrollableCellInRow:
							{
								_sheetManager.MoveToFirstCellInRow(false, true);
								break;
							}
						// The argument order here differs from the row and worksheet moves. The
						// first bool picks first (true) or last (false) cell in view, and the
						// second is the selection flag. So SelectLastCellInView becomes
						// MoveToCellInView(false, true).
						case SpreadsheetCommandType.FirstCellInView:
							{
								_sheetManager.MoveToCellInView(true, false);
								break;
							}
						case SpreadsheetCommandType.LastCellInView:
							{
								_sheetManager.MoveToCellInView(false, false);
								break;
							}
						// Same (selection flag, scrollable) order as MoveToFirstCellInRow.
						// FirstScrollableCellInWorksheet becomes (false, true).
						case SpreadsheetCommandType.FirstCellInWorksheet:
							{
								_sheetManager.MoveToFirstCellInWorksheet(false, false);
								break;
							}
						case SpreadsheetCommandType.FirstScrollableCellInWorksheet:
							{
								_sheetManager.MoveToFirstCellInWorksheet(false, true);
								break;
							}
						// End mode is a property on this class and is set directly, not through
						// the sheet manager.
						case SpreadsheetCommandType.EnterEndMode:
							{
								this.IsInEndMode = true;
								break;
							}
						case SpreadsheetCommandType.ExitEndMode:
							{
								this.IsInEndMode = false;
								break;
							}
						// These three cases only assign SelectionMode. Any later navigation reads
						// whichever mode was set last.
						case SpreadsheetCommandType.SwitchToNormalSelectionMode:
							{
								this.SelectionMode = SpreadsheetCellSelectionMode.Normal;
								break;
							}
						case SpreadsheetCommandType.SwitchToExtendSelectionMode:
							{
								this.SelectionMode = SpreadsheetCellSelectionMode.ExtendSelection;
								break;
							}
						case SpreadsheetCommandType.SwitchToAddToSelectionMode:
							{
								this.SelectionMode = SpreadsheetCellSelectionMode.AddToSelection;
								break;
							}
						// The last-used moves take only the selection flag. The Select variants
						// further down pass true.
						case SpreadsheetCommandType.LastUsedCellInRow:
							{
								_sheetManager.MoveToLastUsedCellInRow(false);
								break;
							}
						case SpreadsheetCommandType.LastUsedCell:
							{
								_sheetManager.MoveToLastUsedCell(false);
								break;
							}
						case SpreadsheetCommandType.SelectCurrentRegion:
							{
								_sheetManager.SelectCurrentRegion();
								break;
							}
						// The selecting counterparts of the moves above. Each mirrors its plain
						// case with the same direction and navigation type but passes true as the
						// last argument.
						case SpreadsheetCommandType.SelectCellBelow:
							{
								_sheetManager.MoveToAdjacentCell(Direction.Down, SpreadsheetCellNavigationType.VisibleCells, true);
								break;
							}
						case SpreadsheetCommandType.SelectCellAbove:
							{
								_sheetManager.MoveToAdjacentCell(Direction.Up, SpreadsheetCellNavigationType.VisibleCells, true);
								break;
							}
						case SpreadsheetCommandType.SelectCellLeft:
							{
								_sheetManager.MoveToAdjacentCell(Direction.Left, SpreadsheetCellNavigationType.VisibleCells, true);
								break;
							}
						case SpreadsheetCommandType.SelectCellRight:
							{
								_sheetManager.MoveToAdjacentCell(Direction.Right, SpreadsheetCellNavigationType.VisibleCells, true);
								break;
							}
						case SpreadsheetCommandType.SelectCellWithDataBelow:
							{
								_sheetManager.MoveToAdjacentCell(Direction.Down, SpreadsheetCellNavigationType.VisibleCellsWithData, true);
								break;
							}
						case SpreadsheetCommandType.SelectCellWithDataAbove:
							{
								_sheetManager.MoveToAdjacentCell(Direction.Up, SpreadsheetCellNavigationType.VisibleCellsWithData, true);
								break;
							}
						case SpreadsheetCommandType.SelectCellWithDataLeft:
							{
								_sheetManager.MoveToAdjacentCell(Direction.Left, SpreadsheetCellNavigationType.VisibleCellsWithData, true);
								break;
							}
						case SpreadsheetCommandType.SelectCellWithDataRight:
							{
								_sheetManager.MoveToAdjacentCell(Direction.Right, SpreadsheetCellNavigationType.VisibleCellsWithData, true);
								break;
							}
						case SpreadsheetCommandType.SelectEdgeCellWithDataBelow:
							{
								_sheetManager.MoveToAdjacentCell(Direction.Down, SpreadsheetCellNavigationType.EdgeVisibleCellsWithData, true);
								break;
							}
						case SpreadsheetCommandType.SelectEdgeCellWithDataAbove:
							{
								_sheetManager.MoveToAdjacentCell(Direction.Up, SpreadsheetCellNavigationType.EdgeVisibleCellsWithData, true);
								break;
							}
						case SpreadsheetCommandType.SelectEdgeCellWithDataLeft:
							{
								_sheetManager.MoveToAdjacentCell(Direction.Left, SpreadsheetCellNavigationType.EdgeVisibleCellsWithData, true);
								break;
							}
						case SpreadsheetCommandType.SelectEdgeCellWithDataRight:
							{
								_sheetManager.MoveToAdjacentCell(Direction.Right, SpreadsheetCellNavigationType.EdgeVisibleCellsWithData, true);
								break;
							}
						case SpreadsheetCommandType.SelectCellPageAbove:
							{
								_sheetManager.MoveToAdjacentPage(Direction.Up, true);
								break;
							}
						case SpreadsheetCommandType.SelectCellPageBelow:
							{
								_sheetManager.MoveToAdjacentPage(Direction.Down, true);
								break;
							}
						case SpreadsheetCommandType.SelectCellPageLeft:
							{
								_sheetManager.MoveToAdjacentPage(Direction.Left, true);
								break;
							}
						case SpreadsheetCommandType.SelectCellPageRight:
							{
								_sheetManager.MoveToAdjacentPage(Direction.Right, true);
								break;
							}
						case SpreadsheetCommandType.SelectFirstCellInView:
							{
								_sheetManager.MoveToCellInView(true, true);
								break;
							}
						case SpreadsheetCommandType.SelectLastCellInView:
							{
								_sheetManager.MoveToCellInView(false, true);
								break;
							}
						case SpreadsheetCommandType.SelectFirstCellInRow:
							{
								_sheetManager.MoveToFirstCellInRow(true, false);
								break;
							}
						case SpreadsheetCommandType.SelectFirstScrollableCellInRow:
							{
								_sheetManager.MoveToFirstCellInRow(true, true);
								break;
							}
						case SpreadsheetCommandType.SelectFirstCellInWorksheet:
							{
								_sheetManager.MoveToFirstCellInWorksheet(true, false);
								break;
							}
						case SpreadsheetCommandType.SelectFirstScrollableCellInWorksheet:
							{
								_sheetManager.MoveToFirstCellInWorksheet(true, true);
								break;
							}
						case SpreadsheetCommandType.SelectLastUsedCell:
							{
								_sheetManager.MoveToLastUsedCell(true);
								break;
							}
						case SpreadsheetCommandType.SelectLastUsedCellInRow:
							{
								_sheetManager.MoveToLastUsedCellInRow(true);
								break;
							}
						// SelectRowsOrColumns takes true for rows, so SelectColumns passes false.
						case SpreadsheetCommandType.SelectColumns:
							{
								_sheetManager.SelectRowsOrColumns(false);
								break;
							}
						case SpreadsheetCommandType.SelectRows:
							{
								_sheetManager.SelectRowsOrColumns(true);
								break;
							}
						case SpreadsheetCommandType.SelectAllCells:
							{
								_sheetManager.SelectAllCells();
								break;
							}
						// true picks the first cell in view within the selection and false the
						// last.
						case SpreadsheetCommandType.FirstCellInViewWithinSelection:
							{
								_sheetManager.MoveToFirstLastVisibleCellInSelection(true);
								break;
							}
						case SpreadsheetCommandType.LastCellInViewWithinSelection:
							{
								_sheetManager.MoveToFirstLastVisibleCellInSelection(false);
								break;
							}
						// Starts editing on the active cell with false, which keeps its content.
						// The next case passes true together with string.Empty.
						case SpreadsheetCommandType.EnterEditMode:
							{
								_cellEditManager.BeginEdit(this.ActiveCell, false);
								break;
							}
						case SpreadsheetCommandType.ToggleCellEditMode:
							{
								// Flips between the two modes. ArrowKeysNavigateBetweenCells
								// becomes PressF2ToEditCell, and any other current value,
								// including PressF2ToEditCell, becomes
								// ArrowKeysNavigateBetweenCells.
								this.CellEditMode = this.CellEditMode == SpreadsheetCellEditMode.ArrowKeysNavigateBetweenCells ? SpreadsheetCellEditMode.PressF2ToEditCell : SpreadsheetCellEditMode.ArrowKeysNavigateBetweenCells;
								break;
							}
						case SpreadsheetCommandType.EnterEditModeAndClearValue:
							{
								// Same BeginEdit as EnterEditMode, but with true and an explicit
								// empty string as the starting text.
								_cellEditManager.BeginEdit(this.ActiveCell, true, string.Empty);
								break;
							}
						// The four exit commands differ only in the SpreadsheetCellExitModeAction
						// passed to EndEdit: update the active cell, update the selected cells,
						// create an array formula, or discard changes.
						case SpreadsheetCommandType.ExitEditModeAndUpdateActiveCell:
							{
								_cellEditManager.EndEdit(SpreadsheetCellExitModeAction.UpdateActiveCell);
								break;
							}
						case SpreadsheetCommandType.ExitEditModeAndUpdateSelectedCells:
							{
								_cellEditManager.EndEdit(SpreadsheetCellExitModeAction.UpdateSelectedCells);
								break;
							}
						case SpreadsheetCommandType.ExitEditModeAndCreateArrayFormula:
							{
								_cellEditManager.EndEdit(SpreadsheetCellExitModeAction.CreateArrayFormula);
								break;
							}
						case SpreadsheetCommandType.ExitEditModeAndDiscardChanges:
							{
								_cellEditManager.EndEdit(SpreadsheetCellExitModeAction.DiscardChanges);
								break;
							}
						// Clearing contents goes through a helper on this class. Clearing formats
						// is wrapped in ExecuteActionWithUndo directly here.
						case SpreadsheetCommandType.ClearContents:
							{
								this.ClearCellContents();
								break;
							}
						case SpreadsheetCommandType.ClearFormats:
							{
								// ExecuteActionWithUndo takes an operation label and a delegate.
								// The lambda defers the ClearFormats call, with all three flags
								// true, until ExecuteActionWithUndo invokes it.
								this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.ClearCellFormats, () => _sheetManager.ClearFormats(true, true, true));
								break;
							}
						case SpreadsheetCommandType.SelectCurrentArray:
							{
								_sheetManager.SelectCurrentArray();
								break;
							}
						case SpreadsheetCommandType.SelectVisibleCellsOnly:
							{
								_sheetManager.SelectVisibleCellsOnly();
								break;
							}
						// The same method serves both directions: true moves to the next selection
						// range and false to the previous one.
						case SpreadsheetCommandType.CellInNextSelectionRange:
							{
								_sheetManager.CellInNextSelectionRange(true);
								break;
							}
						case SpreadsheetCommandType.CellInPreviousSelectionRange:
							{
								_sheetManager.CellInNextSelectionRange(false);
								break;
							}
						case SpreadsheetCommandType.SelectActiveCellOnly:
							{
								_sheetManager.SelectActiveCellOnly();
								break;
							}
						// Undo and Redo each move exactly one step through the UndoManager.
						case SpreadsheetCommandType.Undo:
							{
								this.UndoManager.Undo(1);
								break;
							}
						case SpreadsheetCommandType.Redo:
							{
								this.UndoManager.Redo(1);
								break;
							}
						// Both labels share one body. The bool tells PerformEnterKeyNavigation
						// whether the command was the Shift variant.
						case SpreadsheetCommandType.EnterKeyNavigation:
						case SpreadsheetCommandType.ShiftEnterKeyNavigation:
							{
								this.PerformEnterKeyNavigation(command == SpreadsheetCommandType.ShiftEnterKeyNavigation);
								break;
							}
						// HideRowsOrColumns(hide, rows). HideRows becomes (true, true) and
						// UnhideRows becomes (false, true). The column cases below pass false as
						// the second argument, so UnhideColumns becomes (false, false).
						case SpreadsheetCommandType.HideRows:
						case SpreadsheetCommandType.UnhideRows:
							{
								this.HideRowsOrColumns(command == SpreadsheetCommandType.HideRows, true);
								break;
							}
						case SpreadsheetCommandType.HideColumns:
						case SpreadsheetCommandType.UnhideColumns:
							{
								this.HideRowsOrColumns(command == SpreadsheetCommandType.HideColumns, false);
								break;
							}
						// One call handles both directions: true for row height and false for
						// column width.
						case SpreadsheetCommandType.AutoFitRowHeight:
						case SpreadsheetCommandType.AutoFitColumnWidth:
							{
								this.AutoFitRowsOrColumns(command == SpreadsheetCommandType.AutoFitRowHeight);
								break;
							}
						// The four merge commands differ only in the SpreadsheetCellMergeOperation
						// passed to MergeCells.
						case SpreadsheetCommandType.MergeCells:
							{
								this.MergeCells(SpreadsheetCellMergeOperation.Merge);
								break;
							}
						case SpreadsheetCommandType.MergeCellsAcross:
							{
								this.MergeCells(SpreadsheetCellMergeOperation.MergeAcross);
								break;
							}
						case SpreadsheetCommandType.MergeCellsAndCenter:
							{
								this.MergeCells(SpreadsheetCellMergeOperation.MergeAndCenter);
								break;
							}
						case SpreadsheetCommandType.UnmergeCells:
							{
								this.MergeCells(SpreadsheetCellMergeOperation.Unmerge);
								break;
							}
						// Every sheet-tab command from here to DeleteWorksheets maps one-to-one
						// onto a SheetTabAction handled by ExecuteTabAction.
						case SpreadsheetCommandType.AddNewWorksheet:
							{
								this.ExecuteTabAction(SheetTabAction.AddNewSheet);
								break;
							}
						case SpreadsheetCommandType.InsertNewWorksheets:
							{
								this.ExecuteTabAction(SheetTabAction.InsertNewSheets);
								break;
							}
						case SpreadsheetCommandType.ActivateNextWorksheet:
							{
								this.ExecuteTabAction(SheetTabAction.ActivateNext);
								break;
							}
						case SpreadsheetCommandType.ActivatePreviousWorksheet:
							{
								this.ExecuteTabAction(SheetTabAction.ActivatePrevious);
								break;
							}
						case SpreadsheetCommandType.ActivateAndSelectNextWorksheet:
							{
								this.ExecuteTabAction(SheetTabAction.ActivateAndSelectNext);
								break;
							}
						case SpreadsheetCommandType.ActivateAndSelectPreviousWorksheet:
							{
								this.ExecuteTabAction(SheetTabAction.ActivateAndSelectPrevious);
								break;
							}
						case SpreadsheetCommandType.ScrollNextWorksheet:
							{
								this.ExecuteTabAction(SheetTabAction.ScrollNext);
								break;
							}
						case SpreadsheetCommandType.ScrollPreviousWorksheet:
							{
								this.ExecuteTabAction(SheetTabAction.ScrollPrevious);
								break;
							}
						case SpreadsheetCommandType.ScrollToFirstWorksheet:
							{
								this.ExecuteTabAction(SheetTabAction.ScrollFirst);
								break;
							}
						case SpreadsheetCommandType.ScrollToLastWorksheet:
							{
								this.ExecuteTabAction(SheetTabAction.ScrollLast);
								break;
							}
						case SpreadsheetCommandType.ActivatePreviousOutOfViewWorksheet:
							{
								this.ExecuteTabAction(SheetTabAction.ActivatePreviousOutOfView);
								break;
							}
						case SpreadsheetCommandType.ActivateNextOutOfViewWorksheet:
							{
								this.ExecuteTabAction(SheetTabAction.ActivateNextOutOfView);
								break;
							}
						case SpreadsheetCommandType.SelectAllWorksheets:
							{
								this.ExecuteTabAction(SheetTabAction.SelectAllSheets);
								break;
							}
						case SpreadsheetCommandType.UnselectWorksheets:
							{
								this.ExecuteTabAction(SheetTabAction.UnselectSheets);
								break;
							}
						case SpreadsheetCommandType.DeleteWorksheets:
							{
								this.ExecuteTabAction(SheetTabAction.DeleteWorksheets);
								break;
							}
						// Renaming has its own helper. Committing or cancelling a rename is
						// handled further down through EndTabRenaming.
						case SpreadsheetCommandType.RenameWorksheet:
							{
								this.RenameWorksheet();
								break;
							}
						// The four zoom commands map one-to-one onto SpreadsheetZoomOperation
						// values.
						case SpreadsheetCommandType.ZoomIn:
							{
								this.Zoom(SpreadsheetZoomOperation.ZoomIn);
								break;
							}
						case SpreadsheetCommandType.ZoomOut:
							{
								this.Zoom(SpreadsheetZoomOperation.ZoomOut);
								break;
							}
						case SpreadsheetCommandType.ZoomToSelection:
							{
								this.Zoom(SpreadsheetZoomOperation.ZoomToSelection);
								break;
							}
						case SpreadsheetCommandType.ZoomTo100:
							{
								this.Zoom(SpreadsheetZoomOperation.ZoomTo100);
								break;
							}
						// The formatting cases share one pattern. The new value is computed from
						// the active cell's resolved format alone, then passed to
						// SetCellFormatting with a setter delegate, an undo operation label and
						// the CellFormatValue being changed. The result depends only on the active
						// cell, whatever else is selected.
						case SpreadsheetCommandType.ToggleBold:
							{
								this.SetCellFormatting(SpreadsheetUtilities.Toggle(this.GetResolvedActiveCellFormat().FontBoldResolved), 
										SpreadsheetUtilities.SetBold, 
										SpreadsheetTransactionOperation.Bold, CellFormatValue.FontBold);
								break;
							}
						case SpreadsheetCommandType.ToggleItalic:
							{
								this.SetCellFormatting(SpreadsheetUtilities.Toggle(this.GetResolvedActiveCellFormat().FontItalicResolved), 
										SpreadsheetUtilities.SetItalic,
										SpreadsheetTransactionOperation.Italic, CellFormatValue.FontItalic);
								break;
							}
						case SpreadsheetCommandType.ToggleStrikeThrough:
							{
								this.SetCellFormatting(SpreadsheetUtilities.Toggle(this.GetResolvedActiveCellFormat().FontStrikeoutResolved), 
										SpreadsheetUtilities.SetStrikeThrough,
										SpreadsheetTransactionOperation.Strikethrough, CellFormatValue.FontStrikeout);
								break;
							}
						case SpreadsheetCommandType.ToggleUnderline:
							{
								// Both underline commands use the SetUnderline setter, the
								// Underline label and FontUnderlineStyle. They differ only in
								// ToggleSingle versus ToggleDouble, each also told whether the
								// active cell should use an accounting underline.
								this.SetCellFormatting(SpreadsheetUtilities.ToggleSingle(this.GetResolvedActiveCellFormat().FontUnderlineStyleResolved, this.ShouldUseAccountUnderlineForActiveCell()), 
										SpreadsheetUtilities.SetUnderline,
										SpreadsheetTransactionOperation.Underline, CellFormatValue.FontUnderlineStyle);
								break;
							}
						case SpreadsheetCommandType.ToggleDoubleUnderline:
							{
								this.SetCellFormatting(SpreadsheetUtilities.ToggleDouble(this.GetResolvedActiveCellFormat().FontUnderlineStyleResolved, this.ShouldUseAccountUnderlineForActiveCell()), 
										SpreadsheetUtilities.SetUnderline,
										SpreadsheetTransactionOperation.Underline, CellFormatValue.FontUnderlineStyle);
								break;
							}
						case SpreadsheetCommandType.ToggleWrapText:
							{
								// Writes an explicit True or False, never the default value. A
								// cell whose computed wrap is true gets False, and any other cell
								// gets True.
								this.SetCellFormatting(this.GetResolvedActiveCellFormat().ComputedWrapText ? ExcelDefaultableBoolean.False : ExcelDefaultableBoolean.True, 
										SpreadsheetUtilities.SetWrapText,
										SpreadsheetTransactionOperation.WrapText, CellFormatValue.WrapText);
								break;
							}
						case SpreadsheetCommandType.ToggleSuperscript:
							{
								// Turns superscript off only if it is already superscript. A
								// subscript cell becomes superscript instead of None.
								// ToggleSubscript below mirrors this, and both record the Font
								// operation label.
								this.SetCellFormatting(this.GetResolvedActiveCellFormat().FontSuperscriptSubscriptStyleResolved == FontSuperscriptSubscriptStyle.Superscript ? FontSuperscriptSubscriptStyle.None : FontSuperscriptSubscriptStyle.Superscript, 
										SpreadsheetUtilities.SetSuperscriptSubscriptStyle,
										SpreadsheetTransactionOperation.Font, CellFormatValue.FontSuperscriptSubscriptStyle);
								break;
							}
						case SpreadsheetCommandType.ToggleSubscript:
							{
								this.SetCellFormatting(this.GetResolvedActiveCellFormat().FontSuperscriptSubscriptStyleResolved == FontSuperscriptSubscriptStyle.Subscript ? FontSuperscriptSubscriptStyle.None : FontSuperscriptSubscriptStyle.Subscript, 
										SpreadsheetUtilities.SetSuperscriptSubscriptStyle,
										SpreadsheetTransactionOperation.Font, CellFormatValue.FontSuperscriptSubscriptStyle);
								break;
							}
						// Indentation has its own helper, with true to increase and false to
						// decrease.
						case SpreadsheetCommandType.IncreaseIndentation:
							{
								this.Indent(true);
								break;
							}
						case SpreadsheetCommandType.DecreaseIndentation:
							{
								this.Indent(false);
								break;
							}
						case SpreadsheetCommandType.IncreaseFontSize:
							{
								// The new font height is computed from the active cell's resolved
								// height. true asks ChangeFontSize for the larger size, and
								// DecreaseFontSize passes false.
								this.SetCellFormatting(SpreadsheetUtilities.ChangeFontSize(this.GetResolvedActiveCellFormat().FontHeightResolved, true), 
										SpreadsheetUtilities.SetFontSize,
										SpreadsheetTransactionOperation.FontSize, CellFormatValue.FontHeight);
								break;
							}
						case SpreadsheetCommandType.DecreaseFontSize:
							{
								this.SetCellFormatting(SpreadsheetUtilities.ChangeFontSize(this.GetResolvedActiveCellFormat().FontHeightResolved, false), 
										SpreadsheetUtilities.SetFontSize,
										SpreadsheetTransactionOperation.FontSize, CellFormatValue.FontHeight);
								break;
							}
						case SpreadsheetCommandType.AlignHorizontalCenter:
							{
								// Horizontal alignment goes through Toggle with the target
								// alignment, so the result depends on the active cell's current
								// alignment. Each alignment records its own operation label.
								this.SetCellFormatting(SpreadsheetUtilities.Toggle(this.GetResolvedActiveCellFormat().AlignmentResolved, HorizontalCellAlignment.Center), 
										SpreadsheetUtilities.SetAlignment,
										SpreadsheetTransactionOperation.CenterAlignment, CellFormatValue.Alignment);
								break;
							}
						case SpreadsheetCommandType.AlignHorizontalLeft:
							{
								this.SetCellFormatting(SpreadsheetUtilities.Toggle(this.GetResolvedActiveCellFormat().AlignmentResolved, HorizontalCellAlignment.Left), 
										SpreadsheetUtilities.SetAlignment,
										SpreadsheetTransactionOperation.LeftAlignment, CellFormatValue.Alignment);
								break;
							}
						case SpreadsheetCommandType.AlignHorizontalRight:
							{
								this.SetCellFormatting(SpreadsheetUtilities.Toggle(this.GetResolvedActiveCellFormat().AlignmentResolved, HorizontalCellAlignment.Right), 
										SpreadsheetUtilities.SetAlignment,
										SpreadsheetTransactionOperation.RightAlignment, CellFormatValue.Alignment);
								break;
							}
						case SpreadsheetCommandType.AlignHorizontalJustify:
							{
								this.SetCellFormatting(SpreadsheetUtilities.Toggle(this.GetResolvedActiveCellFormat().AlignmentResolved, HorizontalCellAlignment.Justify), 
										SpreadsheetUtilities.SetAlignment,
										SpreadsheetTransactionOperation.JustifyAlignment, CellFormatValue.Alignment);
								break;
							}
						case SpreadsheetCommandType.AlignVerticalTop:
							{
								// Vertical alignment is assigned outright rather than toggled.
								// Running AlignVerticalTop twice leaves Top both times.
								this.SetCellFormatting(VerticalCellAlignment.Top, 
										SpreadsheetUtilities.SetVerticalAlignment,
										SpreadsheetTransactionOperation.TopAlignment, CellFormatValue.VerticalAlignment);
								break;
							}
						case SpreadsheetCommandType.AlignVerticalBottom:
							{
								this.SetCellFormatting(VerticalCellAlignment.Bottom, 
										SpreadsheetUtilities.SetVerticalAlignment,
										SpreadsheetTransactionOperation.BottomAlignment, CellFormatValue.VerticalAlignment);
								break;
							}
						case SpreadsheetCommandType.AlignVerticalMiddle:
							{
								this.SetCellFormatting(VerticalCellAlignment.Center, 
										SpreadsheetUtilities.SetVerticalAlignment,
										SpreadsheetTransactionOperation.MiddleAlignment, CellFormatValue.VerticalAlignment);
								break;
							}
						case SpreadsheetCommandType.ToggleSplitPanes:
							{
								// ToggleSplit is shared: false for split panes and true for frozen
								// panes.
								_sheetManager.ToggleSplit(false);
								break;
							}
						case SpreadsheetCommandType.ToggleFreezePanes:
							{
								_sheetManager.ToggleSplit(true);
								break;
							}
						case SpreadsheetCommandType.FreezeFirstColumn:
							{
								// Freeze gets a 1 in the second position for the first column.
								// FreezeFirstRow below puts the 1 in the first position.
								_sheetManager.Freeze(0, 1);
								break;
							}
						case SpreadsheetCommandType.FreezeFirstRow:
							{
								_sheetManager.Freeze(1, 0);
								break;
							}
						case SpreadsheetCommandType.RemoveColumnScrollRegionSplit:
						case SpreadsheetCommandType.RemoveRowScrollRegionSplit:
						case SpreadsheetCommandType.RemoveScrollRegionSplits:
							{
								// The flags are derived from which command it was not.
								// RemoveColumnScrollRegionSplit gives (false, true),
								// RemoveRowScrollRegionSplit gives (true, false), and
								// RemoveScrollRegionSplits gives (true, true).
								_sheetManager.RemoveSplit(command != SpreadsheetCommandType.RemoveColumnScrollRegionSplit, command != SpreadsheetCommandType.RemoveRowScrollRegionSplit);
								break;
							}
						case SpreadsheetCommandType.SnapColumnScrollRegionSplit:
						case SpreadsheetCommandType.SnapRowScrollRegionSplit:
						case SpreadsheetCommandType.SnapScrollRegionSplits:
							{
								// Same derivation as RemoveSplit. SnapRowScrollRegionSplit gives
								// (true, false) and SnapScrollRegionSplits gives (true, true).
								_sheetManager.SnapSplit(command != SpreadsheetCommandType.SnapColumnScrollRegionSplit, command != SpreadsheetCommandType.SnapRowScrollRegionSplit);
								break;
							}
						case SpreadsheetCommandType.InsertRows:
							{
								// The sheet manager methods are passed as method groups, so they
								// run inside ExecuteActionWithUndo. The row, column and cell
								// delete commands all record the same Delete label.
								this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.InsertRows, _sheetManager.InsertRows);
								break;
							}
						case SpreadsheetCommandType.DeleteRows:
							{
								this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.Delete, _sheetManager.DeleteRows);
								break;
							}
						case SpreadsheetCommandType.InsertColumns:
							{
								this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.InsertColumns, _sheetManager.InsertColumns);
								break;
							}
						case SpreadsheetCommandType.DeleteColumns:
							{
								this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.Delete, _sheetManager.DeleteColumns);
								break;
							}
						case SpreadsheetCommandType.InsertCells:
							{
								// The plain insert and delete commands pass null. The directed
								// variants pass true for a horizontal shift (right or left) and
								// false for a vertical one (down or up).
								this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.InsertCells, () => _sheetManager.InsertCells(null));
								break;
							}
						case SpreadsheetCommandType.DeleteCells:
							{
								this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.Delete, () => _sheetManager.DeleteCells(null));
								break;
							}
						case SpreadsheetCommandType.InsertCellsShiftDown:
							{
								this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.InsertCells, () => _sheetManager.InsertCells(false));
								break;
							}
						case SpreadsheetCommandType.DeleteCellsShiftLeft:
							{
								this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.Delete, () => _sheetManager.DeleteCells(true));
								break;
							}
						case SpreadsheetCommandType.InsertCellsShiftRight:
							{
								this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.InsertCells, () => _sheetManager.InsertCells(true));
								break;
							}
						case SpreadsheetCommandType.DeleteCellsShiftUp:
							{
								this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.Delete, () => _sheetManager.DeleteCells(false));
								break;
							}
						// Copy and Cut share CopyToClipboard. The flag is true only for Cut.
						case SpreadsheetCommandType.Paste:
							{
								this.Paste();
								break;
							}
						case SpreadsheetCommandType.Copy:
							{
								this.CopyToClipboard(false);
								break;
							}
						case SpreadsheetCommandType.Cut:
							{
								this.CopyToClipboard(true);
								break;
							}
						// Showing formulas is a view toggle on the sheet manager and is not
						// wrapped for undo.
						case SpreadsheetCommandType.ToggleShowFormulasInCells:
							{
								_sheetManager.ToggleShowFormulaInCells();
								break;
							}
						case SpreadsheetCommandType.OpenHyperlink:
							{
								this.OpenHyperlink();
								break;
							}
						case SpreadsheetCommandType.RemoveHyperlinks:
							{
								// RemoveHyperlinks and ClearHyperlinks call the same method and
								// differ only in the first argument: true for remove and false for
								// clear.
								this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.RemoveHyperlinks, () => _sheetManager.RemoveHyperlinks(true, true));
								break;
							}
						case SpreadsheetCommandType.ClearHyperlinks:
							{
								this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.ClearHyperlinks, () => _sheetManager.RemoveHyperlinks(false, true));
								break;
							}
						// true moves to the first unlocked cell and false to the last.
						case SpreadsheetCommandType.FirstUnlockedCell:
							{
								_sheetManager.MoveToFirstLastUnlockedCell(true);
								break;
							}
						case SpreadsheetCommandType.LastUnlockedCell:
							{
								_sheetManager.MoveToFirstLastUnlockedCell(false);
								break;
							}
						case SpreadsheetCommandType.ResetNameBoxWidth:
							{
								// Resets the name box to the NameBoxWidthDefault value held by
								// this class.
								this.NameBoxWidth = NameBoxWidthDefault;
								break;
							}
						// Both validation circle commands go straight to the sheet manager and are
						// not wrapped for undo.
						case SpreadsheetCommandType.ClearValidationCircles:
							{
								_sheetManager.ClearValidationCircles();
								break;
							}
						case SpreadsheetCommandType.CircleInvalidData:
							{
								_sheetManager.CircleInvalidData();
								break;
							}
						// EndTabRenaming takes true as its first argument to cancel and false to
						// commit. The other two arguments are false in both cases.
						case SpreadsheetCommandType.CommitRenameWorksheet:
							{
								this.EndTabRenaming(false, false, false);
								break;
							}
						case SpreadsheetCommandType.CancelRenameWorksheet:
							{
								this.EndTabRenaming(true, false, false);
								break;
							}
						// The table insert, add and delete commands take true for columns and
						// false for rows, each with its own operation label.
						case SpreadsheetCommandType.InsertTableColumns:
							{
								this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.InsertTableColumns, () => _sheetManager.InsertTableColumnsOrRows(true));
								break;
							}
						case SpreadsheetCommandType.AddTableColumn:
							{
								this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.AddTableColumn, () => _sheetManager.AddTableColumnOrRow(true));
								break;
							}
						case SpreadsheetCommandType.InsertTableRows:
							{
								this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.InsertTableRows, () => _sheetManager.InsertTableColumnsOrRows(false));
								break;
							}
						case SpreadsheetCommandType.AddTableRow:
							{
								this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.AddTableRow, () => _sheetManager.AddTableColumnOrRow(false));
								break;
							}
						case SpreadsheetCommandType.DeleteTableColumns:
							{
								this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.DeleteTableColumn, () => _sheetManager.DeleteTableColumnsOrRows(true));
								break;
							}
						case SpreadsheetCommandType.DeleteTableRows:
							{
								this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.DeleteTableRow, () => _sheetManager.DeleteTableColumnsOrRows(false));
								break;
							}
						case SpreadsheetCommandType.SelectTableColumnData:
						case SpreadsheetCommandType.SelectEntireTableColumn:
							{
								// Both labels share one body. true selects the entire table
								// column, and false selects only its data.
								_sheetManager.SelectTableColumn(command == SpreadsheetCommandType.SelectEntireTableColumn);
								break;
							}
						case SpreadsheetCommandType.SelectTableRow:
							{
								_sheetManager.SelectTableRow();
								break;
							}
						case SpreadsheetCommandType.ToggleTableTotalRow:
							{
								// The lambda reads ActiveTable when ExecuteActionWithUndo invokes
								// it. It negates the current totals-row visibility, so a visible
								// totals row is hidden and a hidden one is shown.
								this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.ToggleTotalRow, () => _sheetManager.ActiveTable.IsTotalsRowVisible = !_sheetManager.ActiveTable.IsTotalsRowVisible);
								break;
							}
						case SpreadsheetCommandType.ConvertTableToRange:
							{
								// Converting to a range removes the active table from the
								// worksheet's Tables collection, with true as the second argument.
								this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.ConvertTableToRange, () => _sheetManager.Worksheet.Tables.Remove(_sheetManager.ActiveTable, true));
								break;
							}
						case SpreadsheetCommandType.ToggleFilter:
							{
								// The filter state is read before the action so that the matching
								// label, AutoFilterOff or AutoFilterOn, is recorded along with the
								// opposite setting.
								if (_sheetManager.IsAutoFilterOn())
									this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.AutoFilterOff, () => _sheetManager.SetAutoFilter(false));
								else
									this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.AutoFilterOn, () => _sheetManager.SetAutoFilter(true));
								break;
							}
						case SpreadsheetCommandType.SortAscending:
							{
								// commandParameter is captured by the lambda, so the cell lookup
								// runs inside the undoable action. Sort takes the criterion, an
								// ascending flag and the cell, and SortDescending differs only by
								// passing false.
								this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.Sort, () => _sheetManager.Sort(SpreadsheetFilterByCell.Value, true, this.TryGetCellFromCommandParameter(commandParameter)));
								break;
							}
						case SpreadsheetCommandType.SortDescending:
							{
								this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.Sort, () => _sheetManager.Sort(SpreadsheetFilterByCell.Value, false, this.TryGetCellFromCommandParameter(commandParameter)));
								break;
							}
						case SpreadsheetCommandType.ClearAllFilterAndSort:
							{
								this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.ShowAll, () => _sheetManager.ClearSortAndFilters());
								break;
							}
						case SpreadsheetCommandType.ClearFilter:
							{
								// Clears filter criteria for the cell taken from commandParameter,
								// passing false as the first argument. It uses
								// GetCellFromCommandParameter rather than the Try variant used by
								// the sort cases.
								this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.Filter, () => _sheetManager.RemoveFilterCriteria(false, this.GetCellFromCommandParameter(commandParameter)));
								break;
							}
						case SpreadsheetCommandType.ReapplyFilterAndSort:
							{
								this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.Reapply, () => _sheetManager.ReapplySortAndFilters());
								break;
							}
						case SpreadsheetCommandType.FilterByCellColor:
							{
								// The four filter-by-cell commands pass the
								// SpreadsheetFilterByCell kind (Fill, FontColor, Icon or Value)
								// and share the Filter label.
								this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.Filter, () => _sheetManager.FilterByActiveCell(SpreadsheetFilterByCell.Fill));
								break;
							}
						case SpreadsheetCommandType.FilterByCellFontColor:
							{
								this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.Filter, () => _sheetManager.FilterByActiveCell(SpreadsheetFilterByCell.FontColor));
								break;
							}
						case SpreadsheetCommandType.FilterByCellIcon:
							{
								this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.Filter, () => _sheetManager.FilterByActiveCell(SpreadsheetFilterByCell.Icon));
								break;
							}
						case SpreadsheetCommandType.FilterByCellValue:
							{
								this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.Filter, () => _sheetManager.FilterByActiveCell(SpreadsheetFilterByCell.Value));
								break;
							}
						case SpreadsheetCommandType.SortByCellFontColor:
							{
								// Sorting by font color, icon or cell color always passes true for
								// ascending, with the same cell lookup as SortAscending.
								this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.Sort, () => _sheetManager.Sort(SpreadsheetFilterByCell.FontColor, true, this.TryGetCellFromCommandParameter(commandParameter)));
								break;
							}
						case SpreadsheetCommandType.SortByCellIcon:
							{
								this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.Sort, () => _sheetManager.Sort(SpreadsheetFilterByCell.Icon, true, this.TryGetCellFromCommandParameter(commandParameter)));
								break;
							}
						case SpreadsheetCommandType.SortByCellColor:
							{
								this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.Sort, () => _sheetManager.Sort(SpreadsheetFilterByCell.Fill, true, this.TryGetCellFromCommandParameter(commandParameter)));
								break;
							}
						// true moves right within the table and false moves left.
						case SpreadsheetCommandType.CellInTableLeft:
							{
								this.NavigateCellInTable(false);
								break;
							}
						case SpreadsheetCommandType.CellInTableRight:
							{
								this.NavigateCellInTable(true);
								break;
							}
						// These final cases open drop-downs or dialogs through helpers on this
						// class. Only the custom sort dialog receives a cell taken from
						// commandParameter.
						case SpreadsheetCommandType.ShowCellDropDown:
							{
								this.ShowActiveCellDropDown();
								break;
							}
						case SpreadsheetCommandType.PickFromDropDownList:
							{
								this.ShowCellValuesDropDown();
								break;
							}
						case SpreadsheetCommandType.ShowFormatCellsDialog:
							{
								this.ShowFormatCellsDialog();
								break;
							}
						case SpreadsheetCommandType.ShowCustomSortDialog:
							{
								this.ShowSortDialog(this.TryGetCellFromCommandParameter(commandParameter));
								break;
							}
						// Any command without a case ends up here. handled becomes false, but
						// synchronization is still resumed and OnActionExecuted is still raised.
						default:
							{
								handled = false;
								break;
							}
					}
				}
			}
			finally
			{
				// The true argument is passed on every exit from the try, whether through a normal
				// finish, an early return or an exception.
				this.ResumeSynchronization(true);
			}

			// This line is reached only when the try finishes without returning early. The
			// executed event therefore fires for handled commands, for commands consumed by the
			// edit manager and for unknown commands, but not when edit mode or the name box could
			// not be left.
			this.OnActionExecuted(new SpreadsheetCommandExecutedEventArgs(command, commandParameter, sourceElement));
			// Becomes the method's result: false only for a command that reached the default
			// branch.
			return handled;
		}

		#endregion // ExecuteCommand

    }
}
