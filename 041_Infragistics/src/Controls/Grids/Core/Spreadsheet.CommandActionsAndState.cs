/*
 * Implements the spreadsheet control's command helpers: the format cells dialog, leaving cell or
 * tab edit mode, replacing the workbook, state verification, clipboard copy and cut, undo-wrapped
 * actions, and the bit mask of current states that command handling queries. Most edits go through
 * ExecuteActionWithUndo. It wraps an action in a selection-restoring or plain undo transaction
 * when undo is enabled, and turns any exception into a user prompt instead of rethrowing it.
 * Synchronization uses a nesting counter: SuspendSynchronization raises the enter notification
 * only on the first call, and VerifyState pairs it with ResumeSynchronization in a finally block.
 * GetCurrentState builds a two-word mask and evaluates only the condition groups the caller asks
 * for.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using Infragistics.Portable.Runtime;
using Infragistics.Undo;
using Infragistics.Documents.Excel;
using Infragistics.Documents.Excel.FormulaUtilities;
using System.Linq;
using Infragistics.Collections;
using Infragistics.Controls.Grids.Core.Dialogs;

namespace Infragistics.Controls.Grids.Core
{
	internal partial class Spreadsheet : Infragistics.PropertyChangeNotifierExtended, IWidgetInternalObject
	{
		/// <summary>
		/// Shows the format cells dialog for the cell being edited or for the current selection
		/// and applies the changes when the dialog is accepted.
		/// </summary>
		internal void ShowFormatCellsDialog()
        {
            // Read once so the same view object opens the dialog and supplies its services
            // manager.
            var viewResolved = ViewResolved;
            // These three stay false in edit mode, so the inside-border options and merge stay
            // disabled there; only the selection branch can turn them on.
            bool hasMultipleColumnSelection = false;
            bool hasMultipleRowSelection = false;
            bool canMerge = false;

            FormatCellsDialogData formatCellsChange;

            // Starts with every tab visible; the selection branch may remove the Protection tab.
            FormatCellsDialogTab visibleTabs = FormatCellsDialogTab.All;
            object activeCellValue = null;
            // Each branch assigns its own commit; both receive the snapshot taken before the
            // dialog edits anything.
            Action<FormatCellsDialogData> commit;

            // In cell edit mode only the Font tab is offered, and accepted changes go straight to
            // the active selection's font, with no ExecuteActionWithUndo transaction.
            if (this.IsInEditMode)
            {
                formatCellsChange = FormatCellsDialogDataBuilder.CreateEditData(this);
                visibleTabs = FormatCellsDialogTab.Font;
                commit = (oldData) =>
                {
                    // Receives both the pre-dialog snapshot and the edited data object that the
                    // dialog worked on.
                    SetFormatCellsDialogDataHelper.ApplyFontChanges(this.ActiveSelectionCellRangeFormat.Font, oldData, formatCellsChange);
                };
            }
            else
            {
                var selection = this.ActiveSelection;
                // Copied to an array, so the commit and its undo transaction target the ranges
                // selected when the dialog opened, even if the selection changes before it closes.
                var ranges = selection.CellRanges.ToArray();
                formatCellsChange = FormatCellsDialogDataBuilder.Create(this.SelectedWorksheets, ranges);

                // May yield null; activeCellValue then stays null and the dialog gets no active
                // cell value.
                var row = this.ActiveWorksheet.Rows.GetItem(selection.ActiveCell.Row, false);

                // Any range wider than one column enables inside vertical borders, and any range
                // taller than one row enables inside horizontal borders. For example, a single
                // range covering one row and five columns sets only hasMultipleColumnSelection.
                foreach (var range in ranges)
                {
                    if (range.Width > 1)
                    {
                        hasMultipleColumnSelection = true;
                    }
                    if (range.Height > 1)
                    {
                        hasMultipleRowSelection = true;
                    }
                }

                // The merge option is offered only when the MergeCells command could run right
                // now.
                canMerge = this.CanExecuteCommand(SpreadsheetCommandType.MergeCells, null, true);
                // If any selected sheet is protected, the Protection tab is hidden. Clearing the
                // bit repeatedly has the same effect as clearing it once, so several protected
                // sheets give the same result.
                foreach (Infragistics.Documents.Excel.Worksheet sheet in this.SelectedWorksheets)
                {
                    if (sheet.IsProtected)
                    {
                        visibleTabs &= ~FormatCellsDialogTab.Protection;
                    }
                }

                if (row != null)
                {
                    activeCellValue = row.GetCellValue(selection.ActiveCell.Column);
                    // Rich text is reduced to its plain string before it is passed to the dialog.
                    if (activeCellValue is Infragistics.Documents.Excel.FormattedString)
                    {
                        activeCellValue = ((Infragistics.Documents.Excel.FormattedString)activeCellValue).UnformattedString;
                    }
                }

                // In selection mode the change is recorded as a single FormatCells undo
                // transaction, with the captured ranges as its affected ranges.
                commit = (oldData) =>
                {
                    this.ExecuteActionWithUndo(
                       SpreadsheetTransactionOperation.FormatCells,
                       () =>
                       {
                           // Manager, Ranges, OldData and NewData are all set before ApplyChanges
                           // runs.
                           var dialogHelper = new SetFormatCellsDialogDataHelper();
                           dialogHelper.Manager = this._sheetManager;
                           dialogHelper.Ranges = ranges;
                           dialogHelper.OldData = oldData;
                           dialogHelper.NewData = formatCellsChange;
                           dialogHelper.ApplyChanges();
                       },
                       ranges
                   );
                };
            }

            // Set on the dialog data before the snapshot is cloned from it.
            formatCellsChange.Workbook = Workbook;
            // The view model receives formatCellsChange, and the commit later reads that same
            // object as the new data. Only this clone keeps the values from before the dialog.
            var originalData = formatCellsChange.Clone();
            var dialogOptions = new FormatCellsDialogOptions()
            {
                VisibleTabs = visibleTabs,
                InitialTab = null,
                IsFontNameSelectionEnabled = true,
                IsFontSizeSelectionEnabled = true,
                IsInsideHorizontalBorderEditable = hasMultipleRowSelection,
                IsInsideVerticalBorderEditable = hasMultipleColumnSelection,
                IsMergeCellsSelectionEnabled = canMerge,
                IsSubscriptSelectionEnabled = true,
                IsSuperscriptSelectionEnabled = true,
            };

            // The stored dialog state is passed in here and saved again in the close callback, so
            // it carries over from one opening to the next.
            var dialogViewModel = new FormatCellsDialogViewModel(
                dialogOptions,
                formatCellsChange,
                viewResolved.SpreadsheetDialogServicesManager,
                activeCellValue,
                _formatCellsDialogState);

            // A canceled dialog skips the commit. The dialog state is still saved in both cases.
            viewResolved.ShowFormatCellsDialog(dialogViewModel, (result) =>
                {
                    if (!result.Canceled)
                    {
                        commit(originalData);
                    }

                    _formatCellsDialogState = dialogViewModel.DialogResult.DialogState;
                });
        }

        internal void SuspendSynchronization()
        {
            // OnEnterExitChange(true) fires only on the change from zero to one. Nested
            // suspensions just raise the count.
            if (_suspendSynchronizationCount == 0)
            {
                // Transitioning from Resumed to Suspended. RaiseOnce for EnterExitChange handlers.
                this.OnEnterExitChange(true);
            }

            // Each increment needs a matching ResumeSynchronization; VerifyState pairs them
            // through finally.
            _suspendSynchronizationCount++;
        }

		#region Internal Methods

		/// <summary>
		/// Attempts to exit edit mode if the spreadsheet is currently in edit mode.
		/// </summary>
		internal bool TryExitEditMode(bool acceptChanges)
        {
            // Cell editing is ended first. If the edit manager refuses, the method returns false
            // and tab renaming is left untouched.
            if (this.IsInEditMode)
            {
                if (!_cellEditManager.EndEdit(
                    acceptChanges ? SpreadsheetCellExitModeAction.AcceptChanges : SpreadsheetCellExitModeAction.CancelChanges,
                    false,
                    true,
                    true))
                {
                    // Wasn't able to exit edit mode
                    return false;
                }
            }

            // A tab rename in progress is ended next. Both kinds of editing must end before the
            // method reports true.
            if (_tabManager.TabInEdit != null)
            {
                if (!EndTabRenaming(false, false, false))
                {
                    // Wasn't able to exit edit mode
                    return false;
                }

                Debug.Assert(_tabManager.TabInEdit == null);

                // Debug.Assert runs only in debug builds, so this check also stops release builds
                // from reporting success while a tab is still being renamed.
                if (_tabManager.TabInEdit != null)
                {
                    // Should never happen
                    return false;
                }
            }

            return true;
        }

		internal void UseNewWorkbook()
        {
            // Builds a workbook in Excel 2007 format with one worksheet named from the
            // NewSheetName resource. That sheet is selected before the workbook is assigned to the
            // control.
            var wb = new Infragistics.Documents.Excel.Workbook(Infragistics.Documents.Excel.WorkbookFormat.Excel2007);
            var ws = wb.Worksheets.Add(this.GetResourceString("NewSheetName", 1));
            wb.WindowOptions.SelectedWorksheet = ws;
            this.Workbook = wb;
        }

		/// <summary>
		/// Verifies and corrects (as necessary) the state of the pane synchronization, so that
		/// all linked components (formula bar, name box, current selection) are updated to
		/// reflect the state of the spreadsheet.
		/// </summary>
		internal void VerifyState()
        {
            // Returns early while synchronization is suspended or a verification is already
            // running. This prevents re-entrant verification.
            if (this.IsSynchronizationSuspended || this.GetFlag(Spreadsheet.InternalFlags.IsVerifyingState))
            {
                // Wait for synchronization to resume. We don't want to unnecessarily
                // perform state verification.
                return;
            }

            try
            {
                // Suspending first means changes made by VerifyStateImpl do not start a nested
                // verification. The finally block resumes even if the implementation throws.
                SuspendSynchronization();

                VerifyStateImpl();
            }
            finally
            {
                ResumeSynchronization(true);
            }
        }

		#endregion //Internal Methods

		#region Private Methods
		
		
		/// <summary>
		/// Creates the dictionary on first use. Only the first info recorded for an event name is
		/// kept; later calls with the same name are ignored until the events are raised.
		/// Invalidation is queued only when a new name is added.
		/// </summary>
		private void AddDeferredEvent(string eventName, object info)
        {
            if (_deferredEvents == null)
            {
                _deferredEvents = new Dictionary<string, object>();
            }

            if (!_deferredEvents.ContainsKey(eventName))
            {
                _deferredEvents[eventName] = info;
                this.QueueInvalidation(InternalFlags.HasDeferredEvents);
            }
        }
		private void AfterPaneManagerLayout()
        {
            // If the layout is still dirty after the sheetManager is finished
            // laying out, that's an indication that there was a data change during the Layout,
            // so we'll need to do another layout based on that new data. If that's the case,
            // we'll wait to raise our deferred events until we're finished managing the layout.
            if (_sheetManager != null && _sheetManager.IsLayoutDirty == false)
            {
                if (GetFlag(Spreadsheet.InternalFlags.HasDeferredEvents))
                {
                    // The flag is cleared before raising, so an event deferred while these events
                    // are raised sets it again and is raised on a later pass.
                    this.SetFlag(Spreadsheet.InternalFlags.HasDeferredEvents, false);
                    this.RaiseDeferredEvents();
                }
            }
        }
		private void AutoFitRowsOrColumns(bool rows)
        {
            // Row autofit is recorded as a RowHeight operation and column autofit as a ColumnWidth
            // operation, in one undo transaction.
            var operation = rows
                ? SpreadsheetTransactionOperation.RowHeight
                : SpreadsheetTransactionOperation.ColumnWidth;

            ExecuteActionWithUndo(
                operation,
                () => _sheetManager.AutoSizeRowsOrColumns(rows));
        }
		private void CancelPendingActiveCellValueChange()
        {
            if (_asyncPendingActiveCellValueChange != null)
            {
                // The field is cleared before Cancel is called, so a re-entrant call during
                // cancellation finds nothing pending and does not cancel twice.
                var pending = _asyncPendingActiveCellValueChange;
                _asyncPendingActiveCellValueChange = null;
                pending.Item1.Cancel();
            }
        }
		/// <summary>
		/// Returns true only when the active pane has exactly one range, that range is a single
		/// cell or equals the range GetCellRange returns for the active cell, and the active cell
		/// has a hyperlink. Every other case returns false.
		/// </summary>
		private bool CanOpenHyperlink()
        {
            if (_sheetManager != null)
            {
                var activePane = _sheetManager.ActivePane;
                if (activePane != null)
                {

                    var selection = activePane.ActiveSelection;
                    if (selection.CellRanges.Count == 1)
                    {
                        var range = selection.CellRanges[0];
                        var activeCell = selection.ActiveCell;

                        bool isSingleCellRange = range.IsSingleCell || (selection.GetCellRange(activeCell) == range);
                        if (isSingleCellRange)
                        {
                            // GetIfCreated can return null for a row that was never created; the
                            // null row is passed on together with the indices.
                            var row = _sheetManager.Worksheet.Rows.GetIfCreated(activeCell.Row);

                            return (_sheetManager.Worksheet.GetCellHyperlink(row, activeCell.Row, activeCell.Column) != null);
                        }
                    }
                }
            }

            return false;
        }
		private void ClearCellContents()
        {
            // Checked before any undo transaction opens, so a refused clear leaves nothing in the
            // history.
            if (!_sheetManager.VerifyClearContentsOfSelectionIsAllowed())
            {
                return;
            }

            // The current selection ranges become the transaction's affected ranges.
            ExecuteActionWithUndo(
                SpreadsheetTransactionOperation.ClearCellContents,
                () => _sheetManager.ClearCellContents(
                    SpreadsheetUserPromptTrigger.ClearCellContentError,
                    false,
                    null,
                    null),
                useSelectionRangesAsTargetRanges: true);
        }
		/// <summary>
		/// Uses the control's current workbook; when that is null, nothing is removed.
		/// </summary>
		internal void ClearUndoHistory(UndoManager manager)
        {
            var workbook = this.Workbook;
            this.ClearUndoHistory(manager, workbook);
        }
		internal void ClearUndoHistory(UndoManager manager, Workbook workbook)
        {
            // Removes every undo unit whose Target is this workbook. A null workbook leaves the
            // history untouched.
            if (workbook != null)
            {
                manager.RemoveAll(
                    (u) =>
                    {
                        return u.Target == workbook;
                    },
                    true);
            }
        }

		/// <summary>
		/// Removes only worksheet undo units that belong to the given sheet. Units that are not
		/// IWorksheetUndoUnit are kept, and a null sheet removes nothing.
		/// </summary>
		internal void ClearUndoHistory(Sheet sheet)
        {
            var mgr = this.UndoManager;
            if (sheet != null)
            {
                mgr.RemoveAll(
                    (u) =>
                        {
                            var worksheetUnit = u as IWorksheetUndoUnit;
                            if (worksheetUnit == null)
                            {
                                return false;
                            }

                            return worksheetUnit.Sheet == sheet;
                        },
                    true);
            }
        }
		private void CopyToClipboard(bool cut)
        {
            var sheetManager = _sheetManager;

            // A cut that intersects merged cells is rejected before any clipboard work starts.
            if (cut && sheetManager.DoesSelectionIntersectMergedCells(false, true))
            {
                // can't cut off part of a merged cell range
                return;
            }

            // A plain copy is refused only when several ranges are selected and they intersect
            // merged cells; a single range may overlap merged cells.
            if (!cut)
            {
                var pane = sheetManager.ActivePane;
                var selection = pane != null ? pane.Selection : null;

                if (selection != null
                    && selection.CellRanges.Count > 1
                    && sheetManager.DoesSelectionIntersectMergedCells(false, true))
                {
                    // can't copy multiple ranges when they overlap merged cells
                    return;
                }
            }

            // A cut must also pass the sheet manager's own permission check.
            if (cut && !sheetManager.VerifyCutIsAllowed())
            {
                return;
            }

            var dataObjectManager = new WorkbookDataObjectManager(this.Workbook);

            // When sort or filter criteria exist, the selection is first reduced to visible cells
            // and pushed to the Excel selection, so the copy uses that reduced selection.
            dataObjectManager.BeforeCopying += (o, e) =>
            {
                if (sheetManager.HasAnySortOrFilterCriteria(true))
                {
                    if (this.ExecuteCommand(SpreadsheetCommandType.SelectVisibleCellsOnly, null))
                    {
                        sheetManager.UpdateExcelSelectionFromPanes();
                    }
                }
            };

            // for large selections, we're going to prompt so that the user is made aware
            // of the performance consequences
            Func<bool> confirmCopyDelegate = () =>
            {
                // The prompt starts with Cancel true and no message. The delegate negates the
                // OnUserPrompt result, because a true result is treated as cancel here, as it is
                // in the delete-worksheets prompt.
                var info = new SpreadsheetUserPromptInfo(
                    SpreadsheetUserPromptTrigger.LargeCopyOperation,
                    null,
                    null,
                    null,
                    true)
                    {
                        Cancel = true,
                        DisplayMessage = false
                    };

                return !this.OnUserPrompt(info);
            };

            dataObjectManager.Copying += (o, e) =>
            {
                // The view can veto the whole copy. A veto also skips clearing the cells of a cut.
                if (!_viewResolved.ShouldCopyToClipboard(e.DataObject, e.IsDragDrop))
                {
                    e.Cancel = true;
                }
                else if (cut)
                {
                    // Starts as Cancelled. If the action throws, ExecuteActionWithUndo reports the
                    // error and returns normally, and this value then cancels the clipboard write.
                    var result = SpreadsheetOperationResult.Cancelled;

                    ExecuteActionWithUndo(
                        SpreadsheetTransactionOperation.Cut,
                        () =>
                        {
                            result = sheetManager.ClearCellContents(
                                SpreadsheetUserPromptTrigger.ClearCellContentError,
                                false,
                                null,
                                null);

                            // Row heights, column widths and formats are reset only after a
                            // successful clear. All of it runs in the same Cut transaction, so one
                            // undo restores everything.
                            if (result == SpreadsheetOperationResult.Success)
                            {
                                sheetManager.ResetRowHeights(true);
                                sheetManager.ResetColumnWidths(true);
                                sheetManager.ClearFormats(false, false, true);
                            }
                        },
                        useSelectionRangesAsTargetRanges: true);

                    if (result != SpreadsheetOperationResult.Success)
                    {
                        e.Cancel = true;
                    }
                }
            };

            dataObjectManager.SettingData += (o, e) =>
                {
                    // The view decides, format by format, which clipboard formats are written.
                    if (!_viewResolved.ShouldIncludeClipboardFormat(e.DataObject, e.Format))
                    {
                        e.Cancel = true;
                    }
                };

            dataObjectManager.Error += (o, e) =>
            {
                SpreadsheetUserPromptTrigger? trigger = null;

                // An invalid multiple-range selection gets its own trigger with no message. Every
                // other exception becomes a CopyError prompt whose message includes the exception
                // text.
                if (e.Exception is InvalidMultipleRangeSelection)
                {
                    trigger = SpreadsheetUserPromptTrigger.CopyInvalidRanges;
                }

                var info = trigger != null
                    ? new SpreadsheetUserPromptInfo(trigger.Value, null, e.Exception, null, false)
                    : new SpreadsheetUserPromptInfo(
                        SpreadsheetUserPromptTrigger.CopyError,
                        this.GetResourceString("CopyError_General_Message", e.Exception.Message),
                        e.Exception,
                        null,
                        false);

                this.OnUserPrompt(info);
            };

            // The event handlers above must be attached before this call so they run during the
            // copy.
            dataObjectManager.CopyToClipboard(confirmCopyDelegate);
        }
		private void DirtyActiveSelectionCellFormat()
        {
            // Queues both the format change notification and the formula bar check, then marks the
            // cached format dirty.
            this.QueueInvalidation(InternalFlags.NeedsFormatChangeNotification | InternalFlags.NeedsFormulaBarValueVerification);
            _activeSelectionCellFormat.Dirty(false);
        }
		internal void ExecuteActionWithUndo(
            SpreadsheetTransactionOperation operation,
            Action action,
            SpreadsheetCellRange[] affectedRanges = null,
            bool useSelectionRangesAsTargetRanges = false,
            string additionalInfoForUndo = null,
            bool restoreSelectionOnUndo = true,
            bool requireUndoManager = false)
        {
            // When requireUndoManager is true and undo is off, undo is switched on just for this
            // call. The transaction still wraps the action but is removed afterwards, so no
            // history entry remains.
            bool enableUndoForDuration = requireUndoManager && !GetFlag(InternalFlags.IsUndoEnabled);

            if (enableUndoForDuration)
            {
                this.SetFlag(InternalFlags.IsUndoEnabled, true);
            }

            try
            {
                if (this.GetFlag(Spreadsheet.InternalFlags.IsUndoEnabled))                
                {

                    UndoTransaction transaction = null;
                    var activePane = this.ActivePane;
                    // With an active pane and restoreSelectionOnUndo, a selection snapshot goes
                    // into the transaction. Otherwise a plain transaction without selection
                    // restore is used.
                    if (activePane != null && restoreSelectionOnUndo)
                    {
                        var selection = activePane.Selection;

                        var selectionRanges = selection.CellRanges.ToArray();
                        // Ranges passed by the caller win. The selection is used only when none
                        // were given and useSelectionRangesAsTargetRanges is true.
                        if (affectedRanges == null && useSelectionRangesAsTargetRanges)
                        {
                            affectedRanges = selectionRanges;
                        }

                        // Capture all the data necessary to restore the selection since it changes with each action.
                        var selectionSnapshot = new SelectionSnapshot(
                            _sheetManager.Worksheet,
                            selectionRanges,
                            selection.ActiveCell,
                            selection.ActiveCellRangeIndex);

                        transaction = new SpreadsheetSelectionUndoTransaction(
                            this,
                            _sheetManager.Worksheet,
                            operation,
                            additionalInfoForUndo,
                            affectedRanges,
                            selectionSnapshot,
                            this.SetSelectionImpl);
                        }
                    else
                    {
                        // Same fallback as above for the path without selection restore. With no
                        // active pane, the affected ranges stay as passed.
                        if (activePane != null && affectedRanges == null && useSelectionRangesAsTargetRanges)
                        {
                            affectedRanges = activePane.Selection.CellRanges.ToArray();
                        }

                        transaction = new SpreadsheetUndoTransaction(
                            this,
                            _sheetManager.Worksheet,
                            operation,
                            additionalInfoForUndo,
                            affectedRanges);
                    }

                    // Runs the action inside the transaction built above.
                    _cachedUndoManager.ExecuteInTransaction(transaction, action);

                    if (enableUndoForDuration)
                    {
                        _cachedUndoManager.RemoveAll(
                        (u) =>
                            {
                                return u == transaction;
                            },
                        true);
                    }
                }
                else
                {
                    // With undo disabled, the action runs directly and records nothing.
                    action();
                }
            }
            catch (Exception ex)
            {
                // EditModeDataValidationException is swallowed silently. Every other exception
                // becomes a General prompt carrying the operation, and none reaches the caller.
                if (!( ex is EditModeDataValidationException))
                {
                    this.OnUserPrompt(new SpreadsheetUserPromptInfo(SpreadsheetUserPromptTrigger.General, null, ex, operation, false));
                }
            }
            finally
            {
                if (enableUndoForDuration)
                {
                    // Restored from the IsUndoEnabled property instead of to false, so the flag
                    // ends up matching the control's setting.
                    this.SetFlag(InternalFlags.IsUndoEnabled, this.IsUndoEnabled);
                }
            }
        }
		private void ExecuteTabAction(SheetTabAction action)
        {
            // A tab rename in progress must end first; if it can't, the action is dropped.
            if (_tabManager.TabInEdit != null)
            {
                if (!this.EndTabRenaming(false, false, false))
                {
                    return;
                }
            }

            if (action == SheetTabAction.DeleteWorksheets)
            {
                // A true result from the prompt cancels the deletion.
                if (this.OnUserPrompt(new SpreadsheetUserPromptInfo(SpreadsheetUserPromptTrigger.DeletingWorksheets, null, null, null, true)))
                {
                    // cancel
                    return;
                }
            }

            _tabManager.Execute(action);
        }
		private SpreadsheetCell? TryGetCellFromCommandParameter(object commandParameter)
        {
            // A string is turned into a cell through the SpreadsheetCell constructor, and a
            // SpreadsheetCell is returned as is. Any other type, or null, gives null.
            var o = commandParameter;
            if (o != null)
            {
                if (o is string)
                {
                    return new SpreadsheetCell((string)o);
                }

                if (o is SpreadsheetCell)
                {
                    return (SpreadsheetCell)o;
                }
            }

            return null;
        }
		private SpreadsheetCell GetCellFromCommandParameter(object commandParameter)
        {
            var result = TryGetCellFromCommandParameter(commandParameter);

            // Falls back to the active cell when the parameter gives no cell.
            return result.HasValue
                ? result.Value
                : this.ActiveCell;
        }
		internal Infragistics.Core.LongValue GetCurrentState(SpreadsheetCommandType command, object commandParameter)
        {
            // An unknown command queries every state bit. A known command queries only the union
            // of its disallowed and required states.
            var definition = _commands.GetDefinition((int)command);
            var statesToQuery = definition == null
                ? Infragistics.Core.LongValue.All()
                : Infragistics.Core.LongValue.Or(definition.DisallowedState, definition.RequiredState);

            return this.GetCurrentState(statesToQuery, commandParameter);
        }
		internal SpreadsheetStates GetCurrentState(SpreadsheetStates state, object commandParameter)
        {
            // The enum is widened to a 64-bit LongValue for the query and narrowed back with
            // ToLong.
            var stateToQuery = Infragistics.Core.LongValue.FromLong((long)state);
            var result = this.GetCurrentState(stateToQuery, commandParameter);
            return (SpreadsheetStates)result.ToLong();
        }
		internal Infragistics.Core.LongValue GetCurrentState(Infragistics.Core.LongValue statesToQuery, object commandParameter)
        {
            // Called first, before the CanUndo and CanRedo flags are read for low bits 10 and 11.
            this.VerifyCanUndoRedo();

            // Starts empty; each block sets its bit only when that bit's group was queried and its
            // condition holds.
            var result = new Infragistics.Core.LongValue();

            // States defined by the Workbook
            if (0 != (statesToQuery.Low & (1 << 20 | 1)))
            {
                var wb = this.Workbook;

                if (0 != (statesToQuery.Low & (1 << 0)))
                {
                    if (wb != null)
                    {
                        result.Low |= 1 << 0;
                    }
                }

                if (0 != (statesToQuery.Low & (1 << 20)))
                {
                    // Set only when a workbook exists and its protection disallows structure
                    // edits.
                    if (wb != null && !this.Workbook.Protection.AllowEditStructure)
                    {
                        result.Low |= 1 << 20;
                    }
                }
            }

            // States defined by this control, via Properties
            if (0 != (statesToQuery.High & (1 << 1)))
            {
                if (this.AllowAddWorksheet)
                {
                    result.High |= 1 << 1;
                }
            }
            if (0 != (statesToQuery.High & (1 << 2)))
            {
                if (this.AllowDeleteWorksheet)
                {
                    result.High |= 1 << 2;
                }
            }
            if (0 != (statesToQuery.Low & (1 << 2)))
            {
                // Set only when the control has more than one pane.
                if (this.Panes.Count > 1)
                {
                    result.Low |= 1 << 2;
                }
            }

            // States defined by this control, via SheetManager
            if (_sheetManager != null)
            {
                if (0 != (statesToQuery.Low & (1 << 1)))
                {
                    result.Low |= (1 << 1);
                }
                if (0 != (statesToQuery.Low & (1 << 16)))
                {
                    if (_sheetManager.Columns.Count > 1)
                    {
                        result.Low |= 1 << 16;
                    }
                }
                if (0 != (statesToQuery.Low & (1 << 15)))
                {
                    if (_sheetManager.Rows.Count > 1)
                    {
                        result.Low |= 1 << 15;
                    }
                }
                if (0 != (statesToQuery.Low & (1 << 3)))
                {
                    if (_sheetManager.HasFrozenPanes)
                    {
                        result.Low |= 1 << 3;
                    }
                }
                if (0 != (statesToQuery.Low & (1 << 31)))
                {
                    if (this.ViewResolved.IsInNameBox)
                    {
                        result.Low |= 1 << 31;
                    }
                }
                // The selection is read only when one of the two bits is queried and an active
                // pane exists.
                if (0 != (statesToQuery.Low & (1 << 19 | 1 << 18)))
                {
                    if (_sheetManager.ActivePane != null)
                    {
                        var selection = _sheetManager.ActivePane.Selection;
                        if (0 != (statesToQuery.Low & (1 << 18)))
                        {
                            if (selection.SelectedRows.Count > 0)
                            {
                                result.Low |= 1 << 18;
                            }
                        }
                        if (0 != (statesToQuery.Low & (1 << 19)))
                        {
                            if (selection.SelectedColumns.Count > 0)
                            {
                                result.Low |= 1 << 19;
                            }
                        }
                    }
                }
                if (0 != (statesToQuery.High & (1 << 7 | 1 << 8)))
                {
                    if (_sheetManager.ActivePane != null)
                    {
                        var selection = _sheetManager.ActivePane.Selection;
                        if (0 != (statesToQuery.High & (1 << 7)))
                        {
                            if (selection.CellRanges.Count > 1)
                            {
                                result.High |= 1 << 7;
                            }
                        }
                        if (0 != (statesToQuery.High & (1 << 8)))
                        {
                            // Set only when there is exactly one range and it equals the active
                            // cell taken as a range.
                            if (selection.CellRanges.Count == 1 && selection.ActiveCellAsRange == selection.CellRanges[0])
                            {
                                result.High |= 1 << 8;
                            }
                        }
                    }
                }
                // Every protection bit stays clear on an unprotected worksheet. On a protected
                // one, low bit 21 is set whenever it is queried, and each other bit is set when
                // the matching Allow option is false.
                if (_sheetManager.Worksheet.IsProtected)
                {
                    if (0 != (statesToQuery.Low & (1 << 21)))
                    {
                        result.Low |= 1 << 21;
                    }

                    var protection = _sheetManager.Worksheet.Protection;
                    if (0 != (statesToQuery.Low & (1 << 22)))
                    {
                        if (protection.SelectionMode == WorksheetProtectedSelectionMode.UnlockedCells)
                        {
                            result.Low |= 1 << 22;
                        }
                    }
                    if (0 != (statesToQuery.Low & (1 << 23)))
                    {
                        if (!protection.AllowFormattingCells)
                        {
                            result.Low |= 1 << 23;
                        }
                    }
                    if (0 != (statesToQuery.Low & (1 << 24)))
                    {
                        if (!protection.AllowFormattingColumns)
                        {
                            result.Low |= 1 << 24;
                        }
                    }
                    if (0 != (statesToQuery.Low & (1 << 25)))
                    {
                        if (!protection.AllowFormattingRows)
                        {
                            result.Low |= 1 << 25;
                        }
                    }
                    if (0 != (statesToQuery.Low & (1 << 26)))
                    {
                        if (!protection.AllowInsertingColumns)
                        {
                            result.Low |= 1 << 26;
                        }
                    }
                    if (0 != (statesToQuery.Low & (1 << 27)))
                    {
                        if (!protection.AllowInsertingRows)
                        {
                            result.Low |= 1 << 27;
                        }
                    }
                    if (0 != (statesToQuery.Low & (1 << 28)))
                    {
                        if (!protection.AllowDeletingColumns)
                        {
                            result.Low |= 1 << 28;
                        }
                    }
                    if (0 != (statesToQuery.Low & (1 << 29)))
                    {
                        if (!protection.AllowDeletingRows)
                        {
                            result.Low |= 1 << 29;
                        }
                    }
                    if (0 != (statesToQuery.High & (1 << 5)))
                    {
                        if (!protection.AllowSorting)
                        {
                            result.High |= 1 << 5;
                        }
                    }
                    if (0 != (statesToQuery.High & (1 << 6)))
                    {
                        if (!protection.AllowFiltering)
                        {
                            result.High |= 1 << 6;
                        }
                    }
                }
                if (0 != (statesToQuery.High & (1 << 3)))
                {
                    if (this.ActiveTable != null)
                    {
                        result.High |= 1 << 3;
                    }
                }
                if (0 != (statesToQuery.High & (1 << 4)))
                {
                    if (_sheetManager.HasMixedTableCellSelection())
                    {
                        result.High |= 1 << 4;
                    }
                }
            }

            if (0 != (statesToQuery.Low & (1 << 4)))
            {
                if (this.ViewResolved.IsScrollLockToggled)
                {
                    result.Low |= 1 << 4;
                }
            }

            if (0 != (statesToQuery.Low & (1 << 5)))
            {
                if (this.IsInEndMode)
                {
                    result.Low |= 1 << 5;
                }
            }

            // Querying any one of low bits 6, 7 or 8 sets the bit for the current mode. For
            // example, querying only bit 6 while in AddToSelection sets bit 8 and leaves bit 6
            // clear.
            if (0 != (statesToQuery.Low & (1 << 6 | 1 << 7 | 1 << 8)))
            {
                switch (this.SelectionMode)
                {
                    case SpreadsheetCellSelectionMode.Normal:
                        result.Low |= 1 << 6;
                        break;
                    case SpreadsheetCellSelectionMode.ExtendSelection:
                        result.Low |= 1 << 7;
                        break;
                    case SpreadsheetCellSelectionMode.AddToSelection:
                        result.Low |= 1 << 8;
                        break;
                    default:
                        Debug.Assert(false, "Unexpected Spreadsheet.SelectionMode value");
                        break;
                };
            }

            if (0 != (statesToQuery.Low & (1 << 9)))
            {
                if (this.IsInEditMode)
                {
                    result.Low |= 1 << 9;
                }
            }

            if (0 != (statesToQuery.High & (1 << 0)))
            {
                if (_tabManager.TabInEdit != null)
                {
                    result.High |= 1 << 0;
                }
            }

            if (0 != (statesToQuery.Low & (1 << 10)))
            {
                if (
                    this.GetFlag(InternalFlags.CanUndo))
                {
                    result.Low |= 1 << 10;
                }
            }

            if (0 != (statesToQuery.Low & (1 << 11)))
            {
                if (this.GetFlag(InternalFlags.CanRedo))
                {
                    result.Low |= 1 << 11;
                }
            }

            if (0 != (statesToQuery.Low & (1 << 12)))
            {
                if (this.IsEnterKeyNavigationEnabled)
                {
                    result.Low |= 1 << 12;
                }
            }

            if (0 != (statesToQuery.Low & (1 << 13)))
            {
                if (_tabManager.IsPreviousItemOutOfView)
                {
                    result.Low |= 1 << 13;
                }
            }

            if (0 != (statesToQuery.Low & (1 << 14)))
            {
                if (_tabManager.IsNextItemOutOfView)
                {
                    result.Low |= 1 << 14;
                }
            }

            if (0 != (statesToQuery.Low & (1 << 17)))
            {
                // Set only when more than one tab is selected; a single selected tab leaves it
                // clear.
                if (_tabManager.SelectedTabs.Count > 1)
                {
                    result.Low |= 1 << 17;
                }
            }

            if (0 != (statesToQuery.Low & (1 << 30)))
            {
                if (this.CellEditMode == SpreadsheetCellEditMode.ArrowKeysNavigateInCell)
                {
                    result.Low |= 1 << 30;
                }
            }

            return result;
        }
		
		private bool GetFlag(Spreadsheet.InternalFlags flag)
        {
            // True if any bit of the argument is set, so a combined flag value tests for any of
            // its bits, not all of them.
            return ((_flags & flag) != 0);
        }
		private Infragistics.Documents.Excel.FormulaUtilities.CalcEngine.RefBase GetReferenceFromNamedReference(
            Infragistics.Documents.Excel.FormulaUtilities.CalcEngine.RefBase reference,
            Infragistics.Documents.Excel.WorksheetRow activeRow,
            short activeColumnIndex)
        {
            // Any reference that is not a named reference gives null.
            var refn = reference as Infragistics.Documents.Excel.FormulaUtilities.CalcEngine.NamedCalcReference;
            if (refn == null)
            {
                return null;
            }

            // The name is resolved relative to the cell at the given column of the active row.
            var cell = activeRow.GetCellCalcReference(activeColumnIndex);
            return refn.NamedReference.GetReferenceHelper(true, cell);
        }
		private WorksheetCellFormatData GetResolvedActiveCellFormat()
        {
            var selection = _sheetManager.ActivePane.Selection;
            var activeCell = selection.ActiveCell;
            // GetIfCreated can return null for a row that was never created; that null row is
            // passed to the format lookup.
            var row = _sheetManager.Worksheet.Rows.GetIfCreated(activeCell.Row);
            var localActiveCellFormat = _sheetManager.Worksheet.GetCellFormatElementReadOnly(row, (short)activeCell.Column);
            return localActiveCellFormat;
        }
		private IEnumerable<SpreadsheetCellRange> GetSelectionCellRanges()
        {
            var selection = this.ActiveSelection;
            // With no active selection, an empty array is returned instead of null.
            return selection == null
                ? new SpreadsheetCellRange[0] : (IEnumerable<SpreadsheetCellRange>)selection.CellRanges;
        }
		private void HideRowsOrColumns(bool hide, bool rows)
        {
            // Hiding or showing rows is recorded as a RowHeight operation, and columns as a
            // ColumnWidth operation.
            var operation = rows
                ? SpreadsheetTransactionOperation.RowHeight
                : SpreadsheetTransactionOperation.ColumnWidth;

            ExecuteActionWithUndo(
                operation,
                () => _sheetManager.HideRowsOrColumns(hide, rows));
        }
		private void Indent(bool increase)
        {
            // Does nothing without a sheet manager or active pane, so no empty transaction is
            // opened.
            if (_sheetManager == null || _sheetManager.ActivePane == null)
            {
                return;
            }

            var selection = _sheetManager.ActivePane.Selection;

            this.ExecuteActionWithUndo(
                SpreadsheetTransactionOperation.FormatCells,
                () =>
                {
                    _sheetManager.ChangeIndent(increase);
                });
        }
		private void InitializeEditManagers()
        {
            // Falls back to null-object managers when the view creates none, so the two fields are
            // never null after this call.
            _cellEditManager = _viewResolved.CreateCellEditManager() ?? new NullCellEditManager(this);
            _tabEditManager = _viewResolved.CreateTabEditManager() ?? new NullTabEditManager(this);
            OnPropertyChanged("CellEditManager");
            OnPropertyChanged("TabEditManager");
        }
		private void InitializeFromSheetManager(InternalFlags isInitializingFlag, Action<Infragistics.Documents.Excel.Worksheet> setPropertyValue)
        {
            if (_sheetManager != null)
            {
                var sheet = _sheetManager.Worksheet;

                // The flag's previous value is saved and restored, not simply cleared. For
                // example, if the flag was already set by an outer call, it stays set after this
                // nested call returns.
                bool isInitializing = this.GetFlag(isInitializingFlag);
                SetFlag(isInitializingFlag, true);

                try
                {
                    // The callback runs with the flag set and receives the sheet manager's
                    // worksheet. Without a sheet manager, the callback is not called at all.
                    setPropertyValue(sheet);
                }
                finally
                {
                    SetFlag(isInitializingFlag, isInitializing);
                }
            }
        }
		
		#endregion //Private Methods
	}
}
