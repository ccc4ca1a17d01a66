/*
 * Part of Spreadsheet that checks and refreshes state before actions run. It decides whether edit
 * mode must end before a command, gates pastes by size and through the pane manager, and guards
 * three dialogs. It also recomputes the cached undo and redo flags, and makes sure the workbook
 * has a selected worksheet. VerifySheetManager calls VerifySelectedSheet and then builds or keeps
 * the pane manager for that worksheet, so the selection must be settled first. Shared state
 * includes _sheetManager, _previousNameboxSnapshot, the internal flags and the lazily built
 * _sortedSimpleNamedReferences list that lists named references for the name box.
 */
namespace Infragistics.Controls.Grids.Core
{
	using System;
	using System.Collections.Generic;
	using System.Linq;
	using Infragistics.Documents.Excel;
	using Infragistics.Documents.Excel.FormulaUtilities.CalcEngine;
	using Infragistics.Undo;
	using Infragistics.Portable.Runtime;

	internal partial class Spreadsheet : PropertyChangeNotifierExtended, IWidgetInternalObject
	{
		#region Methods

		#region TryExitEditModeBeforeCommand
		/// <summary>
		/// Returns whether the command may go ahead. Commands that move the active cell or
		/// selection, change worksheets, undo or redo, or clear contents first call
		/// TryExitEditMode(true), and its result becomes the answer. Scrolling, selection mode
		/// switches, edit mode commands, tab scrolling, rename commit or cancel and the format
		/// dialog return true with edit mode left alone. Cases ending in break reach the final
		/// return true, as do commands not listed. Only PickFromDropDownList is refused outright
		/// while editing.
		/// </summary>
		private bool TryExitEditModeBeforeCommand(SpreadsheetCommandType command)
		{
			// With no active edit there is nothing to commit, so every command,
			// PickFromDropDownList included, is allowed.
			if (!this.IsInEditMode)
				return true;

			switch (command)
			{
				case SpreadsheetCommandType.ActivatePreviousPane:
				case SpreadsheetCommandType.ActivateNextPane:
				case SpreadsheetCommandType.CellInSelectionRight:
				case SpreadsheetCommandType.CellInSelectionLeft:
				case SpreadsheetCommandType.CellInSelectionAbove:
				case SpreadsheetCommandType.CellInSelectionBelow:
				case SpreadsheetCommandType.CellRight:
				case SpreadsheetCommandType.CellLeft:
				case SpreadsheetCommandType.CellAbove:
				case SpreadsheetCommandType.CellBelow:
				case SpreadsheetCommandType.CellWithDataLeft:
				case SpreadsheetCommandType.CellWithDataRight:
				case SpreadsheetCommandType.CellWithDataAbove:
				case SpreadsheetCommandType.CellWithDataBelow:
				case SpreadsheetCommandType.EdgeCellWithDataLeft:
				case SpreadsheetCommandType.EdgeCellWithDataRight:
				case SpreadsheetCommandType.EdgeCellWithDataAbove:
				case SpreadsheetCommandType.EdgeCellWithDataBelow:
				case SpreadsheetCommandType.CellPageBelow:
				case SpreadsheetCommandType.CellPageAbove:
				case SpreadsheetCommandType.CellPageRight:
				case SpreadsheetCommandType.CellPageLeft:
					// Moving between cells or panes commits the current edit first; if that exit
					// fails, the navigation is refused.
					return this.TryExitEditMode(true);
				case SpreadsheetCommandType.ScrollLeft:
				case SpreadsheetCommandType.ScrollRight:
				case SpreadsheetCommandType.ScrollUp:
				case SpreadsheetCommandType.ScrollDown:
				case SpreadsheetCommandType.ScrollPageLeft:
				case SpreadsheetCommandType.ScrollPageRight:
				case SpreadsheetCommandType.ScrollPageAbove:
				case SpreadsheetCommandType.ScrollPageBelow:
					// Scroll commands keep the editor open and always proceed.
					return true;
				case SpreadsheetCommandType.FirstCellInRow:
				case SpreadsheetCommandType.FirstCellInView:
				case SpreadsheetCommandType.FirstCellInWorksheet:
				case SpreadsheetCommandType.FirstScrollableCellInRow:
				case SpreadsheetCommandType.FirstScrollableCellInWorksheet:
				case SpreadsheetCommandType.LastCellInView:
					return this.TryExitEditMode(true);
				case SpreadsheetCommandType.EnterEndMode:
				case SpreadsheetCommandType.ExitEndMode:
					return this.TryExitEditMode(true);
				case SpreadsheetCommandType.LastUsedCell:
				case SpreadsheetCommandType.LastUsedCellInRow:
                case SpreadsheetCommandType.SelectCurrentRegion:
					return this.TryExitEditMode(true);
				case SpreadsheetCommandType.SelectCellRight:
				case SpreadsheetCommandType.SelectCellLeft:
				case SpreadsheetCommandType.SelectCellAbove:
				case SpreadsheetCommandType.SelectCellBelow:
				case SpreadsheetCommandType.SelectCellWithDataLeft:
				case SpreadsheetCommandType.SelectCellWithDataRight:
				case SpreadsheetCommandType.SelectCellWithDataAbove:
				case SpreadsheetCommandType.SelectCellWithDataBelow:
				case SpreadsheetCommandType.SelectEdgeCellWithDataLeft:
				case SpreadsheetCommandType.SelectEdgeCellWithDataRight:
				case SpreadsheetCommandType.SelectEdgeCellWithDataAbove:
				case SpreadsheetCommandType.SelectEdgeCellWithDataBelow:
				case SpreadsheetCommandType.SelectCellPageBelow:
				case SpreadsheetCommandType.SelectCellPageAbove:
				case SpreadsheetCommandType.SelectCellPageRight:
				case SpreadsheetCommandType.SelectCellPageLeft:
				case SpreadsheetCommandType.SelectFirstCellInRow:
				case SpreadsheetCommandType.SelectFirstCellInView:
				case SpreadsheetCommandType.SelectFirstCellInWorksheet:
				case SpreadsheetCommandType.SelectFirstScrollableCellInRow:
				case SpreadsheetCommandType.SelectFirstScrollableCellInWorksheet:
				case SpreadsheetCommandType.SelectLastCellInView:
				case SpreadsheetCommandType.SelectLastUsedCell:
				case SpreadsheetCommandType.SelectLastUsedCellInRow:
				case SpreadsheetCommandType.SelectRows:
				case SpreadsheetCommandType.SelectColumns:
				case SpreadsheetCommandType.SelectAllCells:
					return this.TryExitEditMode(true);
				case SpreadsheetCommandType.SwitchToNormalSelectionMode:
				case SpreadsheetCommandType.SwitchToExtendSelectionMode:
				case SpreadsheetCommandType.SwitchToAddToSelectionMode:                    
					// Changing the selection mode keeps the current edit.
					return true;
				case SpreadsheetCommandType.FirstCellInViewWithinSelection:
				case SpreadsheetCommandType.LastCellInViewWithinSelection:
					return this.TryExitEditMode(true);
				case SpreadsheetCommandType.EnterEditMode:
				case SpreadsheetCommandType.EnterEditModeAndClearValue:
				case SpreadsheetCommandType.ExitEditModeAndUpdateActiveCell:
				case SpreadsheetCommandType.ExitEditModeAndUpdateSelectedCells:
				case SpreadsheetCommandType.ExitEditModeAndCreateArrayFormula:
				case SpreadsheetCommandType.ExitEditModeAndDiscardChanges:
					// Commands that enter or leave edit mode handle the edit themselves, so no
					// exit is forced here.
					return true;
				case SpreadsheetCommandType.ClearContents:
					return this.TryExitEditMode(true);
				case SpreadsheetCommandType.SelectCurrentArray:
				case SpreadsheetCommandType.CellInNextSelectionRange:
				case SpreadsheetCommandType.CellInPreviousSelectionRange:
				case SpreadsheetCommandType.SelectVisibleCellsOnly:
				case SpreadsheetCommandType.SelectActiveCellOnly:
					return this.TryExitEditMode(true);
				case SpreadsheetCommandType.Redo:
				case SpreadsheetCommandType.Undo:
					return this.TryExitEditMode(true);
				case SpreadsheetCommandType.EnterKeyNavigation:
				case SpreadsheetCommandType.ShiftEnterKeyNavigation:
					return this.TryExitEditMode(true);
				case SpreadsheetCommandType.HideColumns:
				case SpreadsheetCommandType.UnhideColumns:
				case SpreadsheetCommandType.HideRows:
				case SpreadsheetCommandType.UnhideRows:
				case SpreadsheetCommandType.AutoFitRowHeight:
				case SpreadsheetCommandType.AutoFitColumnWidth:
				case SpreadsheetCommandType.MergeCellsAcross:
				case SpreadsheetCommandType.MergeCells:
				case SpreadsheetCommandType.MergeCellsAndCenter:
				case SpreadsheetCommandType.UnmergeCells:
				case SpreadsheetCommandType.AddNewWorksheet:
				case SpreadsheetCommandType.InsertNewWorksheets:
					// break leads to the final return true, so these commands run with edit mode
					// still active at this point.
					break;
				case SpreadsheetCommandType.ActivateNextWorksheet:
				case SpreadsheetCommandType.ActivatePreviousWorksheet:
				case SpreadsheetCommandType.ActivateAndSelectNextWorksheet:
				case SpreadsheetCommandType.ActivateAndSelectPreviousWorksheet:
					return this.TryExitEditMode(true);
				case SpreadsheetCommandType.ScrollNextWorksheet:
				case SpreadsheetCommandType.ScrollPreviousWorksheet:
				case SpreadsheetCommandType.ScrollToFirstWorksheet:
				case SpreadsheetCommandType.ScrollToLastWorksheet:
					// Scrolling the worksheet tabs does not end the edit.
					return true;
				case SpreadsheetCommandType.ActivatePreviousOutOfViewWorksheet:
				case SpreadsheetCommandType.ActivateNextOutOfViewWorksheet:
					return this.TryExitEditMode(true);
				case SpreadsheetCommandType.SelectAllWorksheets:
				case SpreadsheetCommandType.UnselectWorksheets:
				case SpreadsheetCommandType.RenameWorksheet:
				case SpreadsheetCommandType.DeleteWorksheets:
				case SpreadsheetCommandType.ZoomIn:
				case SpreadsheetCommandType.ZoomOut:
				case SpreadsheetCommandType.ZoomToSelection:
				case SpreadsheetCommandType.ZoomTo100:
				case SpreadsheetCommandType.ToggleBold:
				case SpreadsheetCommandType.ToggleItalic:
				case SpreadsheetCommandType.ToggleStrikeThrough:
				case SpreadsheetCommandType.ToggleWrapText:
				case SpreadsheetCommandType.IncreaseIndentation:
				case SpreadsheetCommandType.DecreaseIndentation:
				case SpreadsheetCommandType.IncreaseFontSize:
				case SpreadsheetCommandType.DecreaseFontSize:
				case SpreadsheetCommandType.AlignHorizontalCenter:
				case SpreadsheetCommandType.AlignHorizontalJustify:
				case SpreadsheetCommandType.AlignHorizontalLeft:
				case SpreadsheetCommandType.AlignHorizontalRight:
				case SpreadsheetCommandType.AlignVerticalTop:
				case SpreadsheetCommandType.AlignVerticalMiddle:
				case SpreadsheetCommandType.AlignVerticalBottom:
				case SpreadsheetCommandType.ToggleSplitPanes:
				case SpreadsheetCommandType.ToggleFreezePanes:
				case SpreadsheetCommandType.FreezeFirstRow:
				case SpreadsheetCommandType.FreezeFirstColumn:
				case SpreadsheetCommandType.RemoveColumnScrollRegionSplit:
				case SpreadsheetCommandType.SnapColumnScrollRegionSplit:
				case SpreadsheetCommandType.RemoveRowScrollRegionSplit:
				case SpreadsheetCommandType.SnapRowScrollRegionSplit:
				case SpreadsheetCommandType.RemoveScrollRegionSplits:
				case SpreadsheetCommandType.SnapScrollRegionSplits:
                case SpreadsheetCommandType.DeleteRows:
                case SpreadsheetCommandType.InsertRows:
                case SpreadsheetCommandType.DeleteColumns:
                case SpreadsheetCommandType.InsertColumns:
                case SpreadsheetCommandType.Cut:
				case SpreadsheetCommandType.Copy:
				case SpreadsheetCommandType.Paste:		    
					break;
				case SpreadsheetCommandType.ToggleCellEditMode:
					// Toggling cell edit mode is passed through unchanged.
					return true;
				case SpreadsheetCommandType.InsertCellsShiftRight:
				case SpreadsheetCommandType.InsertCellsShiftDown:
				case SpreadsheetCommandType.DeleteCellsShiftLeft:
				case SpreadsheetCommandType.DeleteCellsShiftUp:
				case SpreadsheetCommandType.InsertCells:
				case SpreadsheetCommandType.DeleteCells:
				case SpreadsheetCommandType.ClearFormats:
				case SpreadsheetCommandType.ToggleShowFormulasInCells:
				case SpreadsheetCommandType.ToggleUnderline:
                case SpreadsheetCommandType.ToggleDoubleUnderline:
                case SpreadsheetCommandType.ToggleSuperscript:
                case SpreadsheetCommandType.ToggleSubscript:
				case SpreadsheetCommandType.OpenHyperlink:
				case SpreadsheetCommandType.RemoveHyperlinks:
				case SpreadsheetCommandType.ClearHyperlinks:
				case SpreadsheetCommandType.FirstUnlockedCell:
				case SpreadsheetCommandType.LastUnlockedCell:
				case SpreadsheetCommandType.ResetNameBoxWidth:
				case SpreadsheetCommandType.CircleInvalidData:
				case SpreadsheetCommandType.ClearValidationCircles:
					break;
				case SpreadsheetCommandType.CancelRenameWorksheet:
				case SpreadsheetCommandType.CommitRenameWorksheet:
					// Finishing or cancelling a tab rename leaves the cell edit as is.
					return true;
				case SpreadsheetCommandType.InsertTableColumns:
				case SpreadsheetCommandType.AddTableColumn:
				case SpreadsheetCommandType.InsertTableRows:
				case SpreadsheetCommandType.AddTableRow:
				case SpreadsheetCommandType.DeleteTableColumns:
				case SpreadsheetCommandType.DeleteTableRows:
				case SpreadsheetCommandType.SelectTableColumnData:
				case SpreadsheetCommandType.SelectEntireTableColumn:
				case SpreadsheetCommandType.SelectTableRow:
				case SpreadsheetCommandType.ToggleTableTotalRow:
				case SpreadsheetCommandType.ConvertTableToRange:
				case SpreadsheetCommandType.ToggleFilter:
				case SpreadsheetCommandType.SortDescending:
				case SpreadsheetCommandType.SortAscending:
				case SpreadsheetCommandType.ClearAllFilterAndSort:
				case SpreadsheetCommandType.ClearFilter:
				case SpreadsheetCommandType.ReapplyFilterAndSort:
				case SpreadsheetCommandType.FilterByCellValue:
				case SpreadsheetCommandType.FilterByCellColor:
				case SpreadsheetCommandType.FilterByCellFontColor:
				case SpreadsheetCommandType.FilterByCellIcon:
				case SpreadsheetCommandType.SortByCellColor:
				case SpreadsheetCommandType.SortByCellFontColor:
				case SpreadsheetCommandType.SortByCellIcon:
					break;
				case SpreadsheetCommandType.ShowFormatCellsDialog:
					// Opening the format dialog does not end the edit.
					return true;
				case SpreadsheetCommandType.CellInTableRight:
				case SpreadsheetCommandType.CellInTableLeft:
				case SpreadsheetCommandType.ShowCellDropDown:
					return this.TryExitEditMode(true);
				case SpreadsheetCommandType.PickFromDropDownList:
					// This is the one command blocked outright whenever edit mode is active.
					return false;
			}

			// Reached by every break group and by any command not named in the switch.
			return true;
		}
		#endregion //TryExitEditModeBeforeCommand

		#region ValidatePasteSource
		/// <summary>
		/// Paste sizes up to 16384000 cells pass without a prompt. For example, 16384000 passes and
		/// 20000000 raises a LargePasteOperation prompt. The paste is then refused only when
		/// OnUserPrompt returns true.
		/// </summary>
		private bool ValidatePasteSource(long numberOfCells)
		{
			if (numberOfCells > 16384000L)
			{
				SpreadsheetUserPromptInfo info = new SpreadsheetUserPromptInfo(SpreadsheetUserPromptTrigger.LargePasteOperation, null, null, null, true);

				// Cancel and DisplayMessage are preset before the prompt, so handlers receive
				// these values as defaults.
				info.Cancel = true;
				info.DisplayMessage = false;

				// send a user prompt
				if (this.OnUserPrompt(info))
					return false;
			}

			return true;
		}
		#endregion //ValidatePasteSource

		#region ValidatePasteTarget
		/// <summary>
		/// With no pane manager the target is accepted. Otherwise the manager's VerifyCanPaste
		/// decides, and canPromptForPassword is passed on as given.
		/// </summary>
		private bool ValidatePasteTarget(IList<Worksheet> targetWorksheets, IList<WorksheetRegionAddress> targetRanges, bool canPromptForPassword)
		{
			if (_sheetManager != null && false == _sheetManager.VerifyCanPaste(targetWorksheets, targetRanges, canPromptForPassword))
				return false;

			return true;
		}
		#endregion //ValidatePasteTarget

		#region VerifyCanShowFilterDialog
		/// <summary>
		/// Throws InvalidOperationException when there is no workbook or when the count of selected
		/// worksheets is not exactly one. Two selected tabs, or none, both throw.
		/// </summary>
		private void VerifyCanShowFilterDialog()
		{
			if (this.Workbook == null)
				throw new InvalidOperationException("The Workbook property cannot be null");

			if (this.SelectedWorksheets.Length != 1)
				throw new InvalidOperationException("Showing the filter dialog requires one (and one only) selected worksheet.");
		}
		#endregion //VerifyCanShowFilterDialog

		#region VerifyCanShowTopOrBottomDialog
		/// <summary>
		/// Applies the same two checks as VerifyCanShowFilterDialog: a workbook must exist and
		/// exactly one worksheet must be selected.
		/// </summary>
		private void VerifyCanShowTopOrBottomDialog()
		{
			if (this.Workbook == null)
				throw new InvalidOperationException("The Workbook property cannot be null");

			if (this.SelectedWorksheets.Length != 1)
				throw new InvalidOperationException("Showing the filter dialog requires one (and one only) selected worksheet.");
		}
		#endregion //VerifyCanShowTopOrBottomDialog

		#region VerifyCanShowCustomSortDialog
		/// <summary>
		/// Applies the same workbook and single selected worksheet checks as the filter dialog
		/// guard.
		/// </summary>
		private void VerifyCanShowCustomSortDialog()
		{
			if (this.Workbook == null)
				throw new InvalidOperationException("The Workbook property cannot be null");

			if (this.SelectedWorksheets.Length != 1)
				throw new InvalidOperationException("Showing the filter dialog requires one (and one only) selected worksheet.");
		}
		#endregion //VerifyCanShowCustomSortDialog

		#region VerifyCanUndoRedo
		/// <summary>
		/// Recomputes the cached CanUndo and CanRedo flags only while NeedsCanUndoRedoVerification
		/// is set. While editing, the values come from CellEditManager instead of UndoManager.
		/// NotifyCanExecuteChanged is raised only when a value actually changes.
		/// </summary>
		private void VerifyCanUndoRedo()
		{
			if (this.GetFlag(InternalFlags.NeedsCanUndoRedoVerification))
			{
				UndoManager undoManager = this.UndoManager;
				// The request flag is cleared before the values are read, so later calls do
				// nothing until it is set again.
				this.SetFlag(InternalFlags.NeedsCanUndoRedoVerification, false);

				bool canUndo, canRedo;

				if (!this.IsInEditMode)
				{
					// A null UndoManager counts as having nothing to undo or redo.
					canUndo = undoManager != null && undoManager.CanUndo;
					canRedo = undoManager != null && undoManager.CanRedo;
				}
				else
				{
					canRedo = this.CellEditManager.CanRedo;
					canUndo = this.CellEditManager.CanUndo;
				}

				// If both values match the cached flags, nothing is written and no change
				// notification is queued.
				if (canUndo != this.GetFlag(InternalFlags.CanUndo) || canRedo != this.GetFlag(InternalFlags.CanRedo))
				{
					this.SetFlag(InternalFlags.CanRedo, canRedo);
					this.SetFlag(InternalFlags.CanUndo, canUndo);
					this.SetFlag(InternalFlags.NotifyCanExecuteChanged, true);
				}
			}
		}
		#endregion //VerifyCanUndoRedo

		#region VerifySelectedSheet

		/// <summary>
		/// Does nothing without a workbook or when a worksheet is already selected. Otherwise it
		/// picks the first tab-selected sheet, then the first visible sheet, then the first sheet
		/// of any visibility. Example: with A hidden, B visible and no tab selected, B is chosen.
		/// An empty Worksheets collection leaves the selection null.
		/// </summary>
		internal void VerifySelectedSheet()
		{
			Workbook wb = this._workbook;
			if (null == wb)
				return;

			Worksheet sheet = wb.WindowOptions.SelectedWorksheet;
			if (null == sheet)
			{
				foreach (Worksheet visited in wb.Worksheets)
				{
					if (visited.IsTabSelected)
					{
						sheet = visited;
						break;
					}
				}

				if (null == sheet)
				{
					foreach (Worksheet visited in wb.Worksheets)
					{
						// Second fallback: the first sheet whose visibility is Visible, skipping
						// hidden ones.
						if (visited.DisplayOptions.Visibility == WorksheetVisibility.Visible)
						{
							sheet = visited;
							break;
						}
					}
				}

				// Last fallback: the first sheet of any visibility, or null when there are none.
				if (null == sheet)
					sheet = wb.Worksheets.FirstOrDefault();

				// Only a found sheet is applied; with no worksheets the selection stays null.
				if (null != sheet)
					wb.WindowOptions.SetSelectedSheet(sheet, true);
			}
		}

		#endregion //VerifySelectedSheet

		#region VerifySheetManager

		/// <summary>
		/// Keeps the current pane manager when it already shows the selected worksheet. It builds a
		/// new one when there is none or the worksheet differs, and uses null when there is no
		/// workbook or no worksheets. It then swaps managers, tells the view, syncs panes, active
		/// pane and table, and tears down the old manager. Finally it queues the flags the new
		/// manager needs and raises SheetManager.
		/// </summary>
		private void VerifySheetManager()
		{
			// oldSheetManager is held so that the comparisons and cleanup below still reach the
			// outgoing manager after _sheetManager is replaced.
			SpreadsheetPaneManager oldSheetManager = _sheetManager;

			SpreadsheetPaneManager newSheetManager = _sheetManager;

			Workbook wb = this.Workbook;

			// create the new pane manager
			if (null == wb || wb.Worksheets.Count == 0)
				newSheetManager = null;
			else
			{
				// Settles the selection before reading it. The First() fallback below then covers
				// a selection that stays null.
				VerifySelectedSheet();

				Worksheet selectedSheet = wb.WindowOptions.SelectedWorksheet;

				if (null == selectedSheet)
					selectedSheet = wb.Worksheets.First();

				// A manager is rebuilt only when none exists or it targets a different worksheet;
				// otherwise the existing one is reused.
				if (newSheetManager == null || newSheetManager.Worksheet != selectedSheet)
				{
					SpreadsheetOwnerState ownerState = new SpreadsheetOwnerState()
					{
						AfterPaneManagerLayout = new Action(this.AfterPaneManagerLayout),
						ChartAdapter = this.ChartAdapter,
						IsInEditMode = this.IsInEditMode,
						VisitHyperlinkAction = new Action<WorksheetHyperlink>(VisitHyperlink),
						PasswordNeededAction = this.OnPasswordNeeded,
						RenderCache = this.ViewResolved.CreateRenderCache(),
						GetCellText = (c) =>
						{
							// The closure captures the worksheet this manager was built for, and
							// returns null text when GetIfCreated yields no row.
							WorksheetRow row = selectedSheet.Rows.GetIfCreated(c.Row);
							return row != null ? row.GetCellText(c.Column, TextFormatMode.IgnoreCellWidth) : null;
						},
						Spreadsheet = this,
						UsesLogicalPixels = this.ViewResolved.UsesLogicalPixels,
					};

					// Each pane gets its own SpreadsheetSelection. The exit-edit callback always
					// passes true, and prompts are routed through OnUserPrompt.
					newSheetManager = new SpreadsheetPaneManager(selectedSheet,
						(p) => new SpreadsheetSelection(this, p, false),
						(p) => this.TryExitEditMode(true),
						new Func<SpreadsheetUserPromptInfo, bool>(OnUserPrompt),
						_tabManager,
						ownerState);
				}
			}

			// hook and unhook listeners
			if (_sheetManager != newSheetManager)
			{
				// The outgoing manager is released and disposed after it is disconnected below.
				// The name box snapshot belongs to the old manager and is dropped with
				// it.

				// We need to clear this whenever we switch pane managers.
				//
				_previousNameboxSnapshot = null;
			}

			// _sheetManager is passed by reference, so the code below reads it again instead of
			// using newSheetManager.
			PropertyChangeListenerList.ManageListenerHelper<SpreadsheetPaneManager>(ref _sheetManager, newSheetManager, _listener, false);

			if (_sheetManager != null)
			{
				// The resource provider is reassigned on every call, including when the existing
				// manager is kept.
				_sheetManager.ResourceProvider = this.ResourceProvider;

				// If we previously set the value before we had a pane/pane manager then we
				// need to adjust the name box value if this pane manager has only 1 selected
				// cell because we would have lost the pane and selection.
				//
				if (_previousNameboxSnapshot != null && null == _previousNameboxSnapshot.Worksheet)
					_previousNameboxSnapshot = null;
			}

			// notify the view of the change
			//
			if (oldSheetManager != _sheetManager)
				_viewResolved.OnSheetManagerChanged(oldSheetManager, _sheetManager);

			// With no manager, the panes source becomes an empty array and the active pane and
			// table become null, so nothing points at the discarded manager.
			bool createdNewSheetManager = _sheetManager != null;
			this._panes.SetSourceCollection(createdNewSheetManager ? _sheetManager.Panes : new SpreadsheetPane[0]);
			this.ActivePane = createdNewSheetManager ? _sheetManager.ActivePane : null;
			this.ActiveTable = createdNewSheetManager ? _sheetManager.ActiveTable : null;

			if (oldSheetManager != _sheetManager)
			{
				// clean up the old manager
				//
				if (oldSheetManager != null)
				{
					// Detaching the layout callback keeps the disconnected manager from calling
					// back into this spreadsheet. Disposal follows OnDisconnected.
					oldSheetManager.OwnerState.AfterPaneManagerLayout = null;
					// The layout callback is detached first. Then OnDisconnected, ReleaseResources
					// and Dispose run in that order.
					oldSheetManager.OnDisconnected();
					oldSheetManager.ReleaseResources();
					oldSheetManager.Dispose();
				}

				// These flags make the name box, zoom, headers, gridlines, active cell value and
				// input message position be set up again for the new manager.
				QueueInvalidation(InternalFlags.NotifyCanExecuteChanged |
					InternalFlags.NeedsNameBoxValueVerification |
					InternalFlags.NeedsZoomLevelInitialization |
					InternalFlags.NeedsShowHeadersInitialization |
					InternalFlags.NeedsShowGridlinesInitialization | 
					InternalFlags.ActiveCellValue |
					InternalFlags.NeedsInputMsgPosInitialization);

				// Raised only when the manager instance actually changed.
				this.OnPropertyChanged("SheetManager");
			}
		}
		#endregion //VerifySheetManager

		#region VerifySimpleReferencesList
		/// <summary>
		/// Builds the list only while the field is null, and an empty list counts as built. An
		/// entry is added for each named reference that is not hidden and whose formula has no
		/// relative references. The reference must not be a table reference and must resolve to
		/// exactly one region against the selected worksheet. The list is then sorted with
		/// SimpleNamedReference's own ordering.
		/// </summary>
		private void VerifySimpleReferencesList()
		{
			if (_sortedSimpleNamedReferences == null)
			{
				// Assigned before the workbook check, so a missing workbook leaves an empty list
				// rather than null.
				_sortedSimpleNamedReferences = new List<SimpleNamedReference>();

				Workbook wb = this.Workbook;
				if (wb != null)
				{
					Worksheet selectedSheet = wb.WindowOptions.SelectedWorksheet;
					foreach (NamedReference nr in wb.NamedReferences)
					{
						if (false == nr.Hidden)
						{
							SingleTargetFormula formula = nr.FormulaInternal;
							if (formula != null)
							{
								if (false == formula.DoesHaveRelativeReferences())
								{
									// If the reference is a table reference, its name won't appear in the namebox
									RefBase reference = nr.GetReferenceHelper(false, null);

									// A null reference still passes this test; only table
									// references are filtered out.
									if (reference == null || !(reference is Infragistics.Documents.Excel.FormulaUtilities.CalcEngine.TableCalcReferenceBase))
									{
										// Addresses are resolved against the currently selected
										// worksheet.
										WorksheetRegionAddress[] addresses = nr.GetAddresses(reference, selectedSheet);

										// A name covering two areas, or none, is left out; only
										// single-region names are kept.
										if (addresses != null && addresses.Length == 1)
											_sortedSimpleNamedReferences.Add(new SimpleNamedReference(nr, addresses[0]));
									}
								}
							}
						}
					}

					_sortedSimpleNamedReferences.Sort();
				}
			}
		}
		#endregion //VerifySimpleReferencesList
		#endregion //Methods
	}
}
