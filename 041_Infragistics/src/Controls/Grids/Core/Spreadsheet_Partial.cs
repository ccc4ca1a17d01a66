/*
 * Implements the spreadsheet control's paste, deferred active-cell value refresh, flag-driven
 * invalidation, deferred change events, cell formatting, selection restoring, cell drop-downs, the
 * sort dialog and the building of selection snapshots. Paste wires three callbacks onto a
 * WorkbookDataObjectManager, runs the paste in one undo transaction, and may run table
 * auto-expansion in a second one. The methods share the _flags bit set: SetFlag writes it,
 * QueueInvalidation sets a bit and starts deferred verification, and the active-cell refresh
 * schedules itself through a TimedOperation. SelectionSnapshot objects built by
 * TryCreateSelectionSnapshot, or captured during Paste, are applied through SetSelectionImpl.
 */
using System;
using System.IO;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics.CodeAnalysis;
using System.Linq;
using Infragistics;
using System.Windows.Forms;
using Infragistics.Documents.Excel;
using Infragistics.Documents.Excel.FormulaUtilities.CalcEngine;
using Infragistics.Portable.Runtime;

using SHEET_MANAGER = Infragistics.Controls.Grids.Core.SpreadsheetPaneManager;
namespace Infragistics.Controls.Grids.Core
{
	#region Spreadsheet
    internal partial class Spreadsheet : PropertyChangeNotifierExtended, IWidgetInternalObject
    {
        #region Methods

            #region Private Methods

                #region Paste

        /// <summary>
        /// Hooks Error, Pasting and the target-validation callback onto a new data-object manager,
        /// then performs the paste inside an undo transaction. If the paste reports success, the
        /// pane selection is rebuilt from the worksheet, and any table expansion captured during
        /// validation runs afterwards in its own transaction.
        /// </summary>
        private void Paste()
        {
            // Captured in a local so the Pasting handler uses the manager present when Paste
            // began; the Error handler instead reads the field and checks it for null.
            SHEET_MANAGER sheetManager = _sheetManager;

            WorkbookDataObjectManager manager = new WorkbookDataObjectManager(this.Workbook);

            // the selection to restore when the paste fails
            SelectionSnapshot selectionToRestore = null;

            // Runs when the paste fails. The pane selection is rebuilt first because the worksheet
            // selection may already have been changed by the failed paste.
            manager.Error += (o, e) =>
                {
                    // recreate the pane models from the worksheet
                    if (_sheetManager != null)
                        _sheetManager.InitializePaneSelectionFromWorksheet();

                    WorkbookSerializationLoadException loadError = e.Exception as WorkbookSerializationLoadException;
                    SpreadsheetUserPromptTrigger? promptTrigger = null;

                    if (loadError != null)
                    {
                        // Each listed load error maps to its own prompt trigger; any other error
                        // code leaves promptTrigger null, so the general PasteError prompt is
                        // used.
                        switch ( loadError.Error )
                        {
                            case WorkbookSerializationLoadError.CellRangeMismatch:
                                promptTrigger = SpreadsheetUserPromptTrigger.PasteCellRangeSize;
                                break;
                            case WorkbookSerializationLoadError.MultipleSourceAndTargetRanges:
                                promptTrigger = SpreadsheetUserPromptTrigger.PasteMultipleSourceAndTargetRanges;
                                break;
                            case WorkbookSerializationLoadError.WorksheetCountMismatch:
                                promptTrigger = SpreadsheetUserPromptTrigger.PasteInvalidSheetCount;
                                break;
                            case WorkbookSerializationLoadError.MissingSelectionInfo:
                                promptTrigger = SpreadsheetUserPromptTrigger.PasteInvalidSourceRanges;
                                break;
                            case WorkbookSerializationLoadError.IntersectsMergedCell:
                                promptTrigger = SpreadsheetUserPromptTrigger.PasteIntersectsMergedCells;
                                break;
                            case WorkbookSerializationLoadError.TablesWithMultipleWorksheets:
                                promptTrigger = SpreadsheetUserPromptTrigger.PasteMultipleSheetsTables;
                                break;
                            case WorkbookSerializationLoadError.MultipleTargetRanges:
                                promptTrigger = SpreadsheetUserPromptTrigger.InvalidCommandForMultipleSelections;
                                break;
                        }
                    }
                    else
                    {
                        // Apart from load errors, only InvalidMultipleRangeSelection gets a
                        // specific trigger; every other exception falls through to the general
                        // prompt.
                        if( e.Exception is InvalidMultipleRangeSelection )
                            promptTrigger = SpreadsheetUserPromptTrigger.PasteInvalidSourceRanges;
                    }

                    // A specific trigger is passed with a null message, while the general case
                    // builds its message from a resource string that includes the exception's
                    // message.
                    SpreadsheetUserPromptInfo info = promptTrigger != null
                        ? new SpreadsheetUserPromptInfo(promptTrigger.Value, null, e.Exception, null, false)
                        : new SpreadsheetUserPromptInfo(SpreadsheetUserPromptTrigger.PasteError, this.GetResourceString("PasteError_General_Message", e.Exception.Message), e.Exception, null, false);
                
                    // The user is prompted before the saved selection is restored;
                    // selectionToRestore is only non-null when the Pasting handler narrowed the
                    // selection.
                    this.OnUserPrompt(info);

                    // the selection may have been changed before the paste failed so restore it
                    if (selectionToRestore != null)
                        SetSelectionImpl(selectionToRestore, false); // loading selection info from paste
                };

            // Validate the paste before we move things around in the worksheet.
            manager.Pasting += delegate( object o, WorkbookDataObjectPastingEventArgs e )
                {
                    // The view sees the event first and may cancel it. The visible-cells step
                    // below runs only if the paste is still going ahead with data and sort or
                    // filter criteria are present.
                    this.ViewResolved.OnDataObjectPasting( e );

                    // The current selection is saved before the SelectVisibleCellsOnly command
                    // changes it. When the command reports success, the pane selection is copied
                    // back into the Excel selection so the paste works with the narrowed ranges.
                    if ( !e.Cancel && e.DataObject != null &&
                        sheetManager.HasAnySortOrFilterCriteria( allowFiltersOnly: true ) )
                    {
                        // preserve the selection so it can be restored
                        selectionToRestore = SelectionSnapshot.Create( this.ActiveWorksheet, this.ActiveSelection );

                        if ( this.ExecuteCommand( SpreadsheetCommandType.SelectVisibleCellsOnly ) )
                            sheetManager.UpdateExcelSelectionFromPanes();
                    }
                };

            // Stays null unless target validation succeeds; a non-null value after a successful
            // paste triggers the separate expansion step.
            TableExpansionInfo tableExpansionInfo = null;

            // Reads the active cell from the selected worksheet of the first sheet's workbook, so
            // at least one sheet must be passed. Only when ValidatePasteTarget accepts the target
            // is the pre-edit table expansion applied and the expansion info captured for later.
            Func<IList<Worksheet>, IList<WorksheetRegionAddress>, bool, bool> validateTargetCallback = 
                ( sheets, ranges, canPromptForPassword ) =>
                {
                    Worksheet[] sheetArray = sheets.ToArray();
                    WorksheetRegionAddress[] addressArray = ranges.ToArray();

                    Worksheet activeWorksheet = sheets[ 0 ].Workbook.WindowOptions.SelectedWorksheet;
                    WorksheetPaneSelection activeSelection = activeWorksheet.DisplayOptions.Selection.GetSelection(
                        activeWorksheet.DisplayOptions.ActivePane );

                    bool result = this.ValidatePasteTarget( sheets, ranges, canPromptForPassword );
                    if ( result )
                    {
                        TableExpansionInfo.DoPreEditTableExpansion( sheetArray, addressArray, activeSelection.ActiveCell );
                        tableExpansionInfo = TableExpansionInfo.Create( sheetArray, addressArray );
                    }

                    return result;
                };

            // Loads all categories, applies the control's fixed-decimal settings, keeps blank
            // cells and applies no math operation, with both source and target validation routed
            // through this control.
            WorkbookSerializationLoadOptions options = new WorkbookSerializationLoadOptions()
            {
                CategoriesToLoad = WorkbookSerializationLoadCategories.AllGroup,
                FixedDecimalPlaceCount = this.FixedDecimalPlaceCount,
                IsFixedDecimalEnabled = this.IsFixedDecimalEnabled,
                SkipBlanks = false,
                MathOperation = LoadMathOperation.None,
                ValidateSourceAction = this.ValidatePasteSource,
                ValidateTargetAction = validateTargetCallback
            };

            // track whether any part of the paste succeeded
            bool didPaste = false;

            // The whole paste is one undo step; didPaste is set from inside the closure and read
            // after the transaction ends.
            this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.Paste, () =>
                {
                    didPaste = manager.PerformPaste(options);

                });

            // On failure nothing more happens here; the Error handler has already prompted the
            // user and restored the selection.
            if (didPaste)
            {
                // Recreate the pane models from the worksheet.
                if (_sheetManager != null)
                    _sheetManager.InitializePaneSelectionFromWorksheet();

                // If we performed automatic table expansion, do that now, in a separate undo group so we can undo it separately from the rest of the paste.
                if ( tableExpansionInfo != null )
                {
                    // Runs after the paste transaction, so an undo reverts the table expansion
                    // first and the paste on a second undo.
                    this.ExecuteActionWithUndo(
                        SpreadsheetTransactionOperation.TableAutoExpansion,
                        tableExpansionInfo.Execute );
                }
            }
        }

                #endregion // Paste

                #region ProcessPendingActiveCellValueChange

        /// <summary>
        /// The ActiveCellValue flag marks a pending refresh of the active cell's not-in-edit value.
        /// The synchronous path cancels any timer, clears the flag and applies the refresh. The
        /// asynchronous path schedules a TimedOperation that re-enters this method synchronously
        /// after the delay. An existing pending operation for the same active cell is kept, so
        /// repeated calls don't postpone it. Example: three calls while A1 is active create one
        /// timer; if B2 becomes active, the next call cancels the A1 timer and starts one for B2.
        /// </summary>
        private void ProcessPendingActiveCellValueChange(bool synchronous)
        {
            if (this.GetFlag(InternalFlags.ActiveCellValue))
            {
                if (synchronous)
                {
                    this.CancelPendingActiveCellValueChange();                    
                    this.SetFlag(InternalFlags.ActiveCellValue, false);

                    // The previous flag value is saved and restored in finally, so nested calls
                    // and exceptions leave IsInitializingCellEditor as it was.
                    bool oldValue = this.GetFlag(InternalFlags.IsInitializingCellEditor);
                    this.SetFlag(InternalFlags.IsInitializingCellEditor, true);

                    try
                    {
                        // Now we'll synchronously apply the update.
                        _cellEditManager.InitializeNotInEditCellValue();
                    }
                    finally
                    {
                        this.SetFlag(InternalFlags.IsInitializingCellEditor, oldValue);
                    }
                }
                else if (_asyncPendingActiveCellValueChange == null ||
                    _asyncPendingActiveCellValueChange.Item2 != this.ActiveCell)
                {
                    this.CancelPendingActiveCellValueChange();
                    _asyncPendingActiveCellValueChange = new Tuple<TimedOperation, SpreadsheetCell>(
                            new TimedOperation(() => 
                            {
                                this.ProcessPendingActiveCellValueChange(true);
                            }, AsyncPendingActiveCellValueChangeDelay), this.ActiveCell);
                }
            }
        }

                #endregion // ProcessPendingActiveCellValueChange

                #region QueueAsyncVerification

        /// <summary>
        /// Skips starting the deferred validation while state verification is already running,
        /// which avoids re-queuing work from inside the verification itself.
        /// </summary>
        internal void QueueAsyncVerification()
        {
            // don't start the deferred validation process if we are already in VerifyState
            if (!this.GetFlag(InternalFlags.IsVerifyingState))
                _deferredValidationOperation.StartAsyncOperation();
        }

                #endregion // QueueAsyncVerification

                #region QueueInvalidation

        /// <summary>
        /// Only when not every bit of the flag is already set does this set the flag and queue
        /// verification. Repeated invalidations before verification runs therefore coalesce into
        /// one queued pass.
        /// </summary>
        private void QueueInvalidation(InternalFlags flag)
        {
            if ((_flags & flag) != flag)
            {
                this.SetFlag(flag, true);
                this.QueueAsyncVerification();
            }
        }

                #endregion // QueueInvalidation

                #region RaiseDeferredEvents

        /// <summary>
        /// Raises the queued change events in a fixed order: active cell, active pane, active
        /// table, active worksheet. Each dictionary value is the new value, and the old value is
        /// the matching property as read before any handler ran. Events that handlers defer go into
        /// a fresh dictionary and are not raised by this call.
        /// </summary>
        private void RaiseDeferredEvents()
        {
            // null before calling since this may result in more deferred events
            Dictionary<string, object> events = _deferredEvents;
            // The field is cleared before any handler runs, so events deferred by those handlers
            // are collected separately rather than into the dictionary being drained.
            _deferredEvents = null;

            if (events != null)
            {
                object deferredEvent;
                // The old values are captured once, up front, so a handler that changes, for
                // example, the active pane does not alter the old value passed with later events.
                SpreadsheetCell oldActiveCell = this.ActiveCell;
                SpreadsheetPane oldActivePane = this.ActivePane;
                WorksheetTable oldActiveTable = this.ActiveTable;
                Worksheet oldActiveWorksheet = this.ActiveWorksheet;

                if (events.TryGetValue("ActiveCellChanged", out deferredEvent) &&
                    events.Remove("ActiveCellChanged"))
                {
                    this.OnActiveCellChanged(new SpreadsheetActiveCellChangedEventArgs((SpreadsheetCell)deferredEvent, oldActiveCell));
                }                

                if (events.TryGetValue("ActivePaneChanged", out deferredEvent) &&
                    events.Remove("ActivePaneChanged"))
                {
                    this.OnActivePaneChanged(new SpreadsheetActivePaneChangedEventArgs((SpreadsheetPane)deferredEvent, oldActivePane));
                }                

                if (events.TryGetValue("ActiveTableChanged", out deferredEvent) &&
                    events.Remove("ActiveTableChanged"))
                {
                    this.OnActiveTableChanged(new SpreadsheetActiveTableChangedEventArgs((WorksheetTable)deferredEvent, oldActiveTable));
                }                

                if (events.TryGetValue("ActiveWorksheetChanged", out deferredEvent) &&
                    events.Remove("ActiveWorksheetChanged"))
                {
                    this.OnActiveWorksheetChanged(new SpreadsheetActiveWorksheetChangedEventArgs((Worksheet)deferredEvent, oldActiveWorksheet));
                }
            }
        }

                #endregion // RaiseDeferredEvents

                #region RenameWorksheet

        /// <summary>
        /// Begins in-place editing through the tab edit manager; the rename itself is completed by
        /// that manager.
        /// </summary>
        private void RenameWorksheet()
        {
            _tabEditManager.BeginEdit();
        }

                #endregion // RenameWorksheet
            
                #region SetCellFormatting

        /// <summary>
        /// Applies setter with newValue to every cell range selected in the active pane, as one
        /// undo step under the given operation, and then queues a format-change notification. Does
        /// nothing when there is no sheet manager or active pane.
        /// </summary>
        private void SetCellFormatting<T>(T newValue, Action<WorksheetCellFormatProxy, T> setter, SpreadsheetTransactionOperation operation, CellFormatValue property)
        {
            if (_sheetManager == null || _sheetManager.ActivePane == null)
                return;

            // Take a snapshot of the selection now since it could change before the command is processed.
            SpreadsheetSelection selection = _sheetManager.ActivePane.Selection;

            this.ExecuteActionWithUndo(operation, () =>
            {
                _sheetManager.SetCellFormatting(newValue, setter, selection.CellRanges, property, false);
            });

            // Queued after the transaction; QueueInvalidation coalesces repeated formatting calls
            // into one notification pass.
            this.QueueInvalidation(InternalFlags.NeedsFormatChangeNotification);
        }  

	            #endregion // SetCellFormatting
                
                #region SetFlag

        /// <summary>
        /// Sets or clears every bit in flag, so a combined flag value changes all of its bits at
        /// once.
        /// </summary>
        private void SetFlag(InternalFlags flag, bool set)
        {
            if (set)
                _flags |= flag;
            else
                _flags &= ~flag;
        }

                #endregion // SetFlag

                #region SetSelectionImpl

        /// <summary>
        /// Returns without change for a null snapshot, a null worksheet, or a worksheet from
        /// another workbook. Otherwise it selects the snapshot's worksheet if needed and resets
        /// that selection to the snapshot's ranges and active cell. It then scrolls the active
        /// range into view when the sheet manager shows that worksheet.
        /// </summary>
        private void SetSelectionImpl(SelectionSnapshot selectionSnapshot, bool extendSelectionForMergedCells)
        {
            if (selectionSnapshot == null)
                return;

            Worksheet selectionWorksheet = selectionSnapshot.Worksheet;
            if (selectionWorksheet == null)
                return;

            Workbook workbook = this.Workbook;
            if (workbook == null ||
                workbook != selectionWorksheet.Workbook)
            {
                return;
            }

            bool worksheetChanged = false;

            if (selectionWorksheet != null &&
                selectionWorksheet != this.ActiveWorksheet)
            {
                // VerifyStateImpl runs immediately after the worksheet switch, so
                // worksheet-dependent state is brought up to date before ActiveSelection is read
                // below.
                workbook.WindowOptions.SelectedWorksheet = selectionWorksheet;
                worksheetChanged = true;

                // verify any property dependencies related to the worksheet
                this.VerifyStateImpl();
            }

            // set the selection on the workbook
            var selection = this.ActiveSelection;

            if( selection != null )
            {
                selection.ResetSelection(
                    selectionSnapshot.CellRanges,
                    selectionSnapshot.ActiveCell,
                    selectionSnapshot.ActiveCellRangeIndex,
                    extendSelectionForMergedCells);

                // bring the selection into view if the change was for the active worksheet
                if (_sheetManager != null && _sheetManager.Worksheet == selectionWorksheet)
                {
                    // force a remeasure when the worksheet has changed
                    if (worksheetChanged)
                        this.ViewResolved.RemeasureRootPanel();

                    // ActiveCellRangeIndex must be a valid index into CellRanges; the range
                    // holding the active cell is the one brought into view.
                    _sheetManager.BringIntoView(null, selectionSnapshot.CellRanges[selectionSnapshot.ActiveCellRangeIndex]);
                }
            }
        }

                #endregion // SetSelectionImpl

                #region ShouldUseAccountUnderlineForActiveCell

        /// <summary>
        /// True only when the built-in category of the resolved active-cell format string is
        /// Accounting.
        /// </summary>
        internal bool ShouldUseAccountUnderlineForActiveCell()
        {
            return SpreadsheetUtilities.GetBuiltInCellFormatCategory(this.GetResolvedActiveCellFormat().FormatStringIndexResolved) ==
                        ExcelCellFormatCategory.Accounting;
        }

                #endregion // ShouldUseAccountUnderlineForActiveCell

                #region ShowActiveCellDropDown

        /// <summary>
        /// Asks the sheet manager for drop-down buttons on the single active cell (the same row and
        /// column passed as both bounds). The first button found is shown; if there is none, the
        /// cell-values drop-down is shown instead.
        /// </summary>
        private void ShowActiveCellDropDown()
        {
            if (_sheetManager == null)
                return;

            // we now get the information directly from the pane manager
            List<SpreadsheetDropDownButton> buttons = new List<SpreadsheetDropDownButton>();
            SpreadsheetPane activePane = _sheetManager.ActiveCellPane;
            SpreadsheetCell cell = activePane.ActiveSelection.ActiveCell;

            _sheetManager.GetDropDownButtons(buttons, activePane,
                cell.Row, cell.Row, cell.Column, cell.Column, null);

            // if we found one, show that
            if (buttons.Count > 0)
            {
                this.ViewResolved.Focus();

                // When several buttons cover the cell, only the first one returned is shown.
                SpreadsheetDropDownButton button = buttons[0];

                // make sure the bounds are set since we won't always have that information
                SpreadsheetPaneButtonLayer.UpdateRenderBounds(activePane, button, this.PixelConverter);

                // show it
                this.ShowCellDropDown(this.ActiveCellPane, button);
            }
            else
            {
                // display the cell values
                this.ShowCellValuesDropDown();
            }
        }

                #endregion // ShowActiveCellDropDown

                #region ShowCellValuesDropDown

        /// <summary>
        /// Does nothing without a sheet manager or when the worksheet is protected. Otherwise it
        /// builds a CellValues button positioned at the active cell of the active cell pane and
        /// shows it.
        /// </summary>
        private void ShowCellValuesDropDown()
        {
            if (_sheetManager == null)
                return;

            var worksheet = _sheetManager.Worksheet;
            if (worksheet.IsProtected)
                return;

            // Get the active cell pane which should be the active pane or the last one used.
            SpreadsheetPane activePane = _sheetManager.ActiveCellPane;
            SpreadsheetCell cell = activePane.ActiveSelection.ActiveCell;

            this.ViewResolved.Focus();

            SpreadsheetDropDownButton button = new SpreadsheetDropDownButton()
            {
                Type = SpreadsheetDropDownButtonType.CellValues,

                RowIndex = cell.Row,
                ColumnIndex = cell.Column,
            };

            // make sure the bounds are set since we won't always have that information
            SpreadsheetPaneButtonLayer.UpdateRenderBounds(activePane, button, this.PixelConverter);

            this.ShowCellDropDown(this.ActiveCellPane, button);
        }

                #endregion // ShowCellValuesDropDown

                #region ShowSortDialog

        /// <summary>
        /// A null targetCell is passed straight to GetSortTarget; the dialog opens only when that
        /// call returns a target.
        /// </summary>
        private void ShowSortDialog( SpreadsheetCell? targetCell )
        {
            SHEET_MANAGER sheetManager = _sheetManager;
            if ( sheetManager == null )
                return;

            // Determine the data to be sorted.
            SortTargetResult sortTarget = sheetManager.GetSortTarget( targetCell );

            // If there are no valid targets, nothing left to do.
            if ( sortTarget == null )
                return;

            // Show the Excel-like sort dialog, which will collect the sort parameter from the user.
            this.ShowCustomSortDialog( sortTarget );
        } 

                #endregion // ShowSortDialog

                #region TryCreateSelectionSnapshot

        /// <summary>
        /// Builds a snapshot from the reference's region groups. It returns false when there are no
        /// groups, or when AddToSelection or ExtendSelection would target a worksheet other than
        /// the active one. Normal replaces the selection, AddToSelection appends ranges, and
        /// ExtendSelection grows the active range.
        /// </summary>
        private bool TryCreateSelectionSnapshot(RefBase reference, out SelectionSnapshot snapshot, SpreadsheetCellSelectionMode selectionMode = SpreadsheetCellSelectionMode.Normal)
        {
            var regionGroups = reference.GetRegionGroup();
            if (regionGroups == null || regionGroups.Count == 0)
            {
                snapshot = null;
                return false;
            }

            Worksheet sheet = reference.Worksheet;
            int activeRangeIndex = -1;
            List<SpreadsheetCellRange> ranges = new List<SpreadsheetCellRange>();
            SpreadsheetCell activeCell;
            switch (selectionMode)
            {
                case SpreadsheetCellSelectionMode.Normal:
                default:
                    {
                        // the last region group is the one that will have the active cell
                        var lastRegionGroup = reference.GetLastRegionGroup();
                        for (int i = 0; i < regionGroups.Count; i++)
                        {
                            // extend the selection based on merged cells in case the region
                            // doesn't align with merged cells.
                            ranges.Add(SHEET_MANAGER.ExtendRangeForMergedCells(sheet, SpreadsheetUtilities.ToSheetCellRange(regionGroups[i].Address), null));
                        }

                        // The active range is the index of the last region group. If that group
                        // isn't found, the last range is used instead. Example: with three groups
                        // and the last at index 2, the active range is 2 and the active cell is
                        // that range's upper-left cell.
                        activeRangeIndex = regionGroups.IndexOf(lastRegionGroup);
                        if (activeRangeIndex < 0)
                            activeRangeIndex = ranges.Count - 1;

                        activeCell = ranges[activeRangeIndex].UpperLeft;
                        break;
                    }
                case SpreadsheetCellSelectionMode.AddToSelection:
                    {
                        // verify it's within the active worksheet - we won't support changing the selection
                        // which would result in a mutli-sheet selection
                        if (sheet != this.ActiveWorksheet)
                        {
                            snapshot = null;
                            return false; 
                        }

                        // The existing ranges are kept and the new ones appended, so the active
                        // range is the last appended one. Example: two existing ranges plus one
                        // new range gives an active index of 2.
                        ranges.AddRange(this.ActiveSelection.CellRanges);
                        for (int i = 0; i < regionGroups.Count; i++)
                        {
                            // extend the selection based on merged cells in case the region
                            // doesn't align with merged cells.
                            ranges.Add(SHEET_MANAGER.ExtendRangeForMergedCells(sheet, SpreadsheetUtilities.ToSheetCellRange(regionGroups[i].Address), null));
                        }

                        activeRangeIndex = ranges.Count - 1;
                        activeCell = ranges[activeRangeIndex].UpperLeft;
                        break;
                    }
                case SpreadsheetCellSelectionMode.ExtendSelection:
                    {
                        // verify it's within the active worksheet - we won't support changing the selection
                        // which would result in a mutli-sheet selection
                        if (sheet != this.ActiveWorksheet)
                        {
                            snapshot = null;
                            return false;
                        }

                        // The current ranges, active cell and active index are kept, and only the
                        // active range is rebuilt below.
                        ranges.AddRange(this.ActiveSelection.CellRanges);
                        activeCell = this.ActiveSelection.ActiveCell;
                        activeRangeIndex = this.ActiveSelection.ActiveCellRangeIndex;

                        // Exclude the active cell then add it back with 'union' otherwise we may include cells that weren't included in the
                        // extend operation.
                        ranges[activeRangeIndex] = SHEET_MANAGER.GetCellRange(activeCell.Row, activeCell.Column, sheet);

                        // The active range restarts as the active cell alone and is unioned with
                        // each region group. Example: old range A1:D10, active cell B2 and region
                        // C5 give the union of B2 and C5, so cells of the old range outside that
                        // union drop out unless merged cells pull them back in.
                        for (int i = 0; i < regionGroups.Count; i++)
                            ranges[activeRangeIndex] = ranges[activeRangeIndex].Union(SpreadsheetUtilities.ToSheetCellRange(regionGroups[i].Address));

                        // extend the selection based on merged cells in case the region
                        // doesn't align with merged cells.
                        ranges[activeRangeIndex] = SHEET_MANAGER.ExtendRangeForMergedCells(sheet, ranges[activeRangeIndex], null);

                        break;
                    }
            }

            // Final guard that maps a negative index to the last range.
            if (activeRangeIndex < 0)
                activeRangeIndex = ranges.Count - 1;

            // The list is copied to an array, so later changes to the list don't affect the
            // snapshot's ranges.
            snapshot = new SelectionSnapshot(sheet, ranges.ToArray(), activeCell, activeRangeIndex);
            return true;
        } 

	            #endregion // TryCreateSelectionSnapshot.

            #endregion // Private Methods

        #endregion // Methods
    } 
	#endregion // Spreadsheet
}
