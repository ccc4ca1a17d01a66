/*
 * Reacts to workbook edits by deciding which cached views of the spreadsheet are now stale and
 * queueing invalidation flags, so the values are not recomputed at once. OnWorkbookChange is the
 * hub for each change. It forwards the change to the pane manager, but only when the change is on
 * the shown sheet or belongs to no sheet, and to the tab manager for every change. It then runs
 * the static predicates, each one only while its flag is not yet set, raises the view's
 * pending-change hook once, and handles format switches, display options and sheet protection. The
 * same partial class also routes property changes from internal sub-objects and the undo manager
 * into the flags. It also probes the clipboard, opens hyperlinks, merges cells and moves Tab-style
 * through tables, growing a table by one row when needed. The shared state is _sheetManager,
 * _tabManager, the internal flags, _sortedSimpleNamedReferences, _activeSelectionCellFormat and
 * _accessClipboardFailed.
 */
using System;
using System.ComponentModel;
using System.Linq;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Infragistics.Documents.Excel;
using Infragistics.Portable.Runtime;

namespace Infragistics.Controls.Grids.Core
{
    internal partial class Spreadsheet : PropertyChangeNotifierExtended, IWidgetInternalObject
    {
        #region Static methods

        /// <summary>
        /// Returns true for change types after which the active cell's cached value must be read
        /// again. These are content edits, clears, merges, hyperlink changes, any formatting
        /// change, row, column or cell shifts, sort, filter, autofill, table resize,
        /// named-reference and formula changes. Every other type returns false, for example
        /// AddWorksheet. OnWorkbookChange calls it only for changes on the pane manager's worksheet
        /// or for changes that belong to no sheet.
        /// </summary>
        private static bool IsActiveCellValueDirtiedBy(ChangeInfo changeInfo)
        {
            // When do we have to reinit the ActiveCellValue

            switch (changeInfo.ChangeType)
            {
                case ExcelChangeAction.AddRegion:
                case ExcelChangeAction.ChangeValue:
                case ExcelChangeAction.Clear:
                case ExcelChangeAction.MergeCells:
                case ExcelChangeAction.InsertCells:
                case ExcelChangeAction.AddWorksheetHyperlink:
                case ExcelChangeAction.DeleteWorksheetHyperlink:
                case ExcelChangeAction.ChangeWorksheetHyperlinkAddress:
                case ExcelChangeAction.ChangeWorksheetHyperlinkSubAddress:
                case ExcelChangeAction.ClearHyperlinks:
                case ExcelChangeAction.AddHyperlink:
                case ExcelChangeAction.DeleteHyperlink:
                case ExcelChangeAction.ChangeCellStyle:
                case ExcelChangeAction.ChangeCellRangeIndentation:
                case ExcelChangeAction.ChangeCellRangeHorizontalAlignment:
                case ExcelChangeAction.ChangeCellRangeVerticalAlignment:
                case ExcelChangeAction.ChangeCellRangeBorders:
                case ExcelChangeAction.ChangeCellRangeFillColor:
                case ExcelChangeAction.ChangeCellRangeFont:
                case ExcelChangeAction.ChangeNamedReferenceProperty:
                case ExcelChangeAction.ShiftCells:
                case ExcelChangeAction.ClearValues:
                case ExcelChangeAction.InsertRows:
                case ExcelChangeAction.DeleteRows:
                case ExcelChangeAction.InsertColumns:
                case ExcelChangeAction.DeleteColumns:
                case ExcelChangeAction.SortRegion:
                case ExcelChangeAction.FilterRegion:
                case ExcelChangeAction.AutoFill:
                case ExcelChangeAction.ResizeTable:
                case ExcelChangeAction.ChangeCellRangeWrapText:
                case ExcelChangeAction.ChangeWorkbookProperty:
                case ExcelChangeAction.ChangeCellRangeFormatProperty:
                case ExcelChangeAction.ModifyFormula:
                    {
                        return true;
                    }
            }

            return false;
        }

        /// <summary>
        /// Narrower than the active-cell check: only region adds, cell inserts, style, indentation,
        /// alignment, border, fill, font, wrap and format-property changes, plus workbook property
        /// changes. ChangeValue is not listed, so a plain value edit leaves the cached selection
        /// format valid.
        /// </summary>
        private static bool IsActiveSelectionCellFormatDirtiedBy(ChangeInfo changeInfo)
        {
            // When do we have to reinit the ActiveSelectionCellFormat

            switch (changeInfo.ChangeType)
            {
                case ExcelChangeAction.AddRegion:
                case ExcelChangeAction.InsertCells:
                case ExcelChangeAction.ChangeCellStyle:
                case ExcelChangeAction.ChangeCellRangeIndentation:
                case ExcelChangeAction.ChangeCellRangeHorizontalAlignment:
                case ExcelChangeAction.ChangeCellRangeVerticalAlignment:
                case ExcelChangeAction.ChangeCellRangeBorders:
                case ExcelChangeAction.ChangeCellRangeFillColor:
                case ExcelChangeAction.ChangeCellRangeFont:
                case ExcelChangeAction.ChangeCellRangeWrapText:
                case ExcelChangeAction.ChangeWorkbookProperty:
                case ExcelChangeAction.ChangeCellRangeFormatProperty:
                    {
                        return true;
                    }
            }

            return false;
        }

        /// <summary>
        /// Reports whether the clipboard holds no format that WorkbookDataObjectManager can paste.
        /// A clipboard that cannot be read is reported as not empty (false), never as empty.
        /// </summary>
        private bool IsClipboardEmpty()
        {
            // Once a failure other than ExternalException has been recorded, the clipboard is no
            // longer touched and the answer is false for the rest of this instance's life.
            if (_accessClipboardFailed)
            {
                return false;
            }

            try
            {
                IDataObject dataObject = ClipboardHelper.GetDataObject();
                return !WorkbookDataObjectManager.HasAnyPasteFormat(dataObject);
            }
            catch(ExternalException)
            {
                return false; //If this ever will be called again, it would throw ex again.
            }
            catch (Exception)
            {
                // Unlike the ExternalException branch above, any other exception is latched, so
                // later calls return at the check at the top without calling ClipboardHelper.
                _accessClipboardFailed = true;
                return false;
            }
        }

        /// <summary>
        /// A value edit dirties the formula bar value directly. Any change that dirties the
        /// selection format also dirties it through the fallback. Example: ChangeCellRangeFont
        /// gives true through the fallback, while ClearValues matches neither list and gives false.
        /// </summary>
        private static bool IsFormulaValueDirtiedBy(ChangeInfo changeInfo)
        {
            // When do we have to reinit the FormulaValue

            switch (changeInfo.ChangeType)
            {
                case ExcelChangeAction.ChangeValue:
                    {
                        return true;
                    }
            }

            return IsActiveSelectionCellFormatDirtiedBy(changeInfo);
        }

        /// <summary>
        /// Decides whether command availability must be re-announced. Sheet add, delete, move,
        /// select and protect, row and column structure changes, renames, visibility changes and
        /// table resizes always count. The property-change types below count only for one property
        /// name.
        /// </summary>
        private static bool IsNotifyCanExecuteDirtiedBy(ChangeInfo changeInfo)
        {
            switch (changeInfo.ChangeType)
            {
                case ExcelChangeAction.AddWorksheet:
                case ExcelChangeAction.DeleteWorksheet:
                case ExcelChangeAction.MoveWorksheet:
                case ExcelChangeAction.SelectedSheet:
                case ExcelChangeAction.ProtectSheet:
                case ExcelChangeAction.ShiftCells:
                case ExcelChangeAction.InsertRows:
                case ExcelChangeAction.DeleteRows:
                case ExcelChangeAction.InsertColumns:
                case ExcelChangeAction.DeleteColumns:
                case ExcelChangeAction.ChangeWorksheetName:
                case ExcelChangeAction.ChangeWorksheetVisibility:
                case ExcelChangeAction.ResizeTable:
                    {
                        return true;
                    }
                // A workbook settings change matters only for SelectionMode; any other name breaks
                // out and ends at false.
                case ExcelChangeAction.ChangeWorkbookSettingsProperty:
                    {
                        if (changeInfo.Name == "SelectionMode")
                        {
                            return true;
                        }
                        break;
                    }
                // For these four property-change types only IsProtected matters; other names fall
                // through to false.
                case ExcelChangeAction.ChangeWorksheetProperty:
                case ExcelChangeAction.ChangeSheetProperty:
                case ExcelChangeAction.ChangeWorkbookProperty:
                case ExcelChangeAction.ChangeChartsheetProperty:
                    {
                        if (changeInfo.Name == "IsProtected")
                        {
                            return true;
                        }
                        break;
                    }
            }

            return false;
        }

        /// <summary>
        /// Decides when the cached sorted list of simple named references must be dropped.
        /// OnWorkbookChange pairs this with a name box verification. Adding or removing names or
        /// tables, shifts, renames, resizes and clears always count.
        /// </summary>
        private static bool IsSimpleNamedReferenceDirtiedBy(ChangeInfo changeInfo)
        {
            switch (changeInfo.ChangeType)
            {
                case ExcelChangeAction.AddNamedReference:
                case ExcelChangeAction.DeleteNamedReference:
                case ExcelChangeAction.AddWorksheetTable:
                case ExcelChangeAction.DeleteWorksheetTable:
                case ExcelChangeAction.ShiftCells:
                case ExcelChangeAction.ChangeWorksheetName:
                case ExcelChangeAction.ResizeTable:
                case ExcelChangeAction.ClearNamedReferences:
                case ExcelChangeAction.ClearWorksheetTables:
                    {
                        return true;
                    }
                // Table and named-reference property changes count only when the Name property
                // itself changed.
                case ExcelChangeAction.ChangeWorksheetTableProperty:
                case ExcelChangeAction.ChangeNamedReferenceProperty:
                    {
                        if (changeInfo.Name == "Name")
                        {
                            return true;
                        }
                        break;
                    }
                case ExcelChangeAction.ChangeWorkbookProperty:
                    {
                        // Workbook property changes count for an empty property name,
                        // CellReferenceMode or CurrentFormat, and for no other name.
                        switch (changeInfo.Name)
                        {
                            case "":
                            case "CellReferenceMode":
                            case "CurrentFormat":
                                return true;
                        }
                        break;
                    }
            }

            return false;
        }

        /// <summary>
        /// Decides whether a change marks the workbook as modified. The default is true, and only
        /// view-state changes are excluded. Example: ChangeWindowOptionsProperty named Minimized
        /// returns false, while the same type with any other name breaks out and returns true. A
        /// ChangeCustomViewProperty returns false whatever its name.
        /// </summary>
        private static bool IsWorkbookDirtiedBy(ChangeInfo changeInfo)
        {
            switch (changeInfo.ChangeType)
            {
                case ExcelChangeAction.ChangeWindowOptionsProperty:
                    {
                        string name = changeInfo.Name;
                        if (name == "BoundsInTwips" ||
                            name == "FirstVisibleTabIndex" ||
                            name == "Minimized" ||
                            name == "TabBarWidth" ||
                            name == "SelectedSheet")
                        {
                            return false;
                        }
                        break;
                    }
                case ExcelChangeAction.ChangeSheetProperty:
                    {
                        string name = changeInfo.Name;
                        if (name == "IsTabSelected")
                        {
                            return false;
                        }
                        break;
                    }
                case ExcelChangeAction.ChangeCustomViewProperty:
                    {
                        return false;
                    }
            }

            return true;
        }

        #endregion Static methods

        #region Methods

        /// <summary>
        /// Runs the pane manager's merge inside ExecuteActionWithUndo under the MergeCells
        /// operation, so the merge goes through the same undo transaction path as other edits.
        /// </summary>
        private void MergeCells(SpreadsheetCellMergeOperation operation)
        {
            ExecuteActionWithUndo(
                                SpreadsheetTransactionOperation.MergeCells,
                                () =>
                                {
                                    _sheetManager.MergeCells(operation);
                                });
        }

        /// <summary>
        /// Moves the active cell forward or backward inside the active table and collapses the
        /// selection onto it. A cell that is neither in the data area nor in the visible header
        /// row, such as a totals row cell, falls back to moving within the selection. Moving
        /// forward onto the last row of the computed range can grow the table by one row.
        /// </summary>
        private void NavigateCellInTable(bool next)
        {
            if (_sheetManager == null)
                return;

            SpreadsheetSelection selection = _sheetManager.ActivePane.Selection;
            selection.Verify();

            // Without an active table nothing moves, but the selection has already been verified.
            if (_sheetManager.ActiveTable == null)
                return;

            WorksheetTable table = _sheetManager.ActiveTable;
            SpreadsheetCell currentCell = selection.ActiveCell;
            WorksheetRegionAddress tableAddress = table.WholeTableAddress;
            WorksheetRegion dataRegion = table.DataAreaRegion;

            // The header-row test applies only when the cell is outside the data area, the header
            // is visible and the cell sits on the table's first row. A cell can never be both.
            bool isFromDataArea = dataRegion != null && dataRegion.Contains(currentCell.Row, (short)currentCell.Column);
            bool isFromHeaderRow = !isFromDataArea && table.IsHeaderRowVisible && currentCell.Row == tableAddress.FirstRowIndex;
            Infragistics.Documents.Excel.Worksheet worksheet = _sheetManager.Worksheet;

            if (!isFromDataArea && !isFromHeaderRow)
            {
                _sheetManager.NextCellWithinSelection(next ? Direction.Next : Direction.Previous);
                return;
            }

            // Both bounds start at the whole table, header and totals rows included. The code
            // below narrows or widens them per direction.
            int lastDataRow = tableAddress.LastRowIndex;
            int firstDataRow = tableAddress.FirstRowIndex;

            bool canAddNewItem = false;

            if (next)
            {
                // GetIfCreated gives null for a row never materialized. In that case the
                // worksheet's DefaultRowHidden decides whether the last row counts as hidden.
                var row = worksheet.Rows.GetIfCreated(tableAddress.LastRowIndex);
                bool isLastRowHidden = row != null && row.Hidden ||
                                        row == null && worksheet.DefaultRowHidden;

                // Growing the table is considered only when its last row is visible.
                canAddNewItem = !isLastRowHidden;

                // Example without a totals row: table rows 2–10 and last available row 1000 give
                // lastDataRow = min(1000, 11) = 11, so the range reaches one row below the table.
                // If the table already ends at row 1000, min keeps 1000. With a totals row
                // visible, the forward range ends at the totals row.
                if (canAddNewItem && !table.IsTotalsRowVisible)
                {
                    // we need to check that it's actually possible to move to the "add row" (newly added row)
                    // this is possible if the last row of the table is visible (not hidden) and if there is a direct
                    // move down from the last row of the table
                    lastDataRow = Math.Min(_sheetManager.GetAvailableRange().LastRow, tableAddress.LastRowIndex + 1);
                }
            }
            else
            {
                // Moving backward with a totals row skips it. Example: LastRowIndex 10 gives
                // lastDataRow 9.
                if (table.IsTotalsRowVisible)
                {
                    lastDataRow = tableAddress.LastRowIndex - 1;
                }
            }

            // The range starts at the table's first row when the move starts from the header
            // row or when the header row is hidden. Otherwise it starts one row lower.
            if (!isFromHeaderRow && table.IsHeaderRowVisible)
            {
                firstDataRow++;
            }

            // Example: table rows 2–10, columns 1–4, header visible, moving forward from the data
            // area without a totals row gives rows 3–11 and columns 1–4.
            SpreadsheetCellRange range = new SpreadsheetCellRange(firstDataRow, (int)tableAddress.FirstColumnIndex, lastDataRow, (int)tableAddress.LastColumnIndex);

            // The result is empty when the current cell is already the last cell, or the first
            // when moving backward, of the range in that direction.
            SpreadsheetCell? nextCellForNavigation = next ? _sheetManager.GetNextCellInRange(range, currentCell) : _sheetManager.GetPreviousCellInRange(range, currentCell);

            if (!nextCellForNavigation.HasValue)
            {
                // if we're between the tab from the first column and what we consider as row before the first row of the table
                // that means the cell is: [1; FirstRow] so navigating to next(Tab) column direct to the the header cell
                // otherwise direct to the last cell of the table (including the last row)
                nextCellForNavigation = next ? _sheetManager.GetNextCellInRange(range, null) : _sheetManager.GetPreviousCellInRange(range, null);
            }
            else if (next)
            {
                if (canAddNewItem && nextCellForNavigation.Value.Row == range.LastRow)
                {
                    // here we are the last row of the table
                    // was move on the next column or with tab from the first column
                    // we need to show the add new item, in order to add a new row and move focus on it
                    // try to add new row to the table
                    if (tableAddress.LastRowIndex < _sheetManager.GetAvailableRange().LastRow)
                    {
                        // The table grows only when it does not already end at the last available
                        // row. The work runs as one AddTableRow undo transaction.
                        ExecuteActionWithUndo(SpreadsheetTransactionOperation.AddTableRow, () =>
                        {
                            // If row has data then we are going to insert
                            bool isRowEmpty = false;
                            WorksheetRow row = worksheet.Rows.GetIfCreated(range.LastRow);
                            if (row != null)
                            {
                                // Scans the cells with data in the table's columns of the range's
                                // last row. The first cell that has a value sets the flag and
                                // stops the scan.
                                foreach (CellDataContext cell in row.GetCellsWithData(range.FirstColumn, range.LastColumn, true))
                                {
                                    if (cell.HasValue)
                                    {
                                        isRowEmpty = true;
                                        break;
                                    }
                                }
                            }

                            // If a value was found, one data row is inserted at index
                            // dataRegion.Height, the end of the data area. Otherwise the existing
                            // row below is absorbed by the resize in the else branch.
                            if (isRowEmpty)
                            {
                                // inserting data rows will add a new row and will shift the totals row as well, apart from that it'll expand the table to the row just inserted
                                table.InsertDataRows(dataRegion.Height, 1);
                            }
                            else
                            {
                                // Keeps the same top row and columns and moves the bottom down by
                                // one. Example: rows 2–10 become rows 2–11.
                                WorksheetRegion newRegion = new WorksheetRegion(worksheet, tableAddress.FirstRowIndex, (int)tableAddress.FirstColumnIndex, tableAddress.LastRowIndex + 1, (int)tableAddress.LastColumnIndex);
                                table.Resize(newRegion);
                            }
                        });
                    }
                }
            }

            if (!nextCellForNavigation.HasValue)
                return;

            // The new selection is the single-cell range at the target cell, replacing any prior
            // multi-range selection.
            _sheetManager.SetActiveCellAndSelection(nextCellForNavigation.Value, false, new SpreadsheetCellRange(nextCellForNavigation.Value.Row, nextCellForNavigation.Value.Column));
        }

        /// <summary>
        /// Follows the active cell's hyperlink only when the selection has exactly one range and
        /// that range equals the range the selection reports for the active cell. Otherwise it does
        /// nothing.
        /// </summary>
        private void OpenHyperlink()
        {
            SpreadsheetSelection selection = this.ActiveSelection;

            if (selection != null && selection.CellRanges.Count == 1)
            {
                SpreadsheetCellRange range = selection.CellRanges[0];
                SpreadsheetCell activeCell = selection.ActiveCell;
                SpreadsheetCellRange activeCellRange = selection.GetCellRange(activeCell);

                if (activeCellRange == range)
                {
                    Worksheet ws = this._sheetManager.Worksheet;
                    // The row may be null when it was never created. It is passed to
                    // GetCellHyperlink as is, together with the row and column indexes.
                    WorksheetRow row = ws.Rows.GetIfCreated(activeCell.Row);
                    WorksheetHyperlink hyperlink = ws.GetCellHyperlink(row, activeCell.Row, activeCell.Column);

                    if (hyperlink != null)
                    {
                        VisitHyperlink(hyperlink);
                    }
                }
            }

        }
        #endregion //Methods

        #region Event handlers

        /// <summary>
        /// Collects the ranges to unlock and the worksheets involved, then raises
        /// EditRangePasswordNeeded. It returns true unless a handler set Cancel.
        /// </summary>
        private bool OnPasswordNeeded(LockedEditRangeInfoForOperation lockedRangeInfo)
        {
            var rangesToUnlock = lockedRangeInfo.GetRangesToUnlock(true);
            SpreadsheetEditRangePasswordNeededEventArgs args = new SpreadsheetEditRangePasswordNeededEventArgs(rangesToUnlock,
                lockedRangeInfo.WorksheetInfos.Select(i => i.Worksheet).ToArray());

            RaiseEditRangePasswordNeeded(args);

            return !args.Cancel;
        }

        /// <summary>
        /// Maps string property names from internal sub-objects to either immediate property copies
        /// or queued flags. A null name becomes empty and matches no case. Each case also checks
        /// the sender's identity, so the same name from an unrelated object does nothing.
        /// </summary>
        void OnPrivateSubObjectPropertyChanged(object sender, string property, object extraInfo)
        {
            switch (property ?? String.Empty)
            {
                // Collection-change names: the source decides the flag. Pane collections
                // re-announce commands, and selected tabs queue a tab update. Only the two
                // specific cell-range collection types also queue name box verification, while
                // other senders are ignored.
                case "Add":
                case "Remove":
                case "Replace":
                case "Move":
                case "Reset":
                    {
                        if (_sheetManager != null && _sheetManager.IsPanesSource(sender))
                        {
                            QueueInvalidation(InternalFlags.NotifyCanExecuteChanged);
                        }
                        else if (_tabManager.IsSelectedTabsSource(sender))
                        {
                            QueueInvalidation(InternalFlags.SelectedTabsChanged);
                        }
                        else
                        {
                            // The test compares exact runtime types, so a derived type would not
                            // match.
                            Type senderType = sender.GetType();
                            if (senderType == SpreadsheetUtilities.OCE_CellRange || senderType == SpreadsheetUtilities.ARS_CellRange_Int)
                            {
                                QueueInvalidation(InternalFlags.NotifyCanExecuteChanged | InternalFlags.NeedsNameBoxValueVerification);
                            }
                        }

                        break;
                    }
                case "ActivePane":
                    {
                        if (sender == _sheetManager)
                        {
                            // The active pane and active table are copied at once; most other
                            // cases only queue flags for later processing.
                            this.ActivePane = _sheetManager.ActivePane;
                        }
                        break;
                    }
                case "ActiveTable":
                    {
                        if (sender == _sheetManager)
                        {
                            this.ActiveTable = _sheetManager.ActiveTable;
                        }
                        break;
                    }

                case "ZoomLevel":
                    {
                        if (sender == _sheetManager)
                        {
                            QueueInvalidation(InternalFlags.NeedsZoomLevelInitialization);
                        }
                        break;
                    }

                case "ActiveCellInputMessagePosition":
                    {
                        if (sender == _sheetManager)
                        {
                            QueueInvalidation(InternalFlags.NeedsInputMsgPosInitialization);
                        }
                        break;
                    }

                case "ActiveCell":
                    {
                        // Only the current ActiveSelection is mirrored, so notices from a
                        // selection that is no longer active are dropped.
                        if (sender == this.ActiveSelection)
                        {
                            this.ActiveCell = this.ActiveSelection.ActiveCell;
                        }
                        break;
                    }
                case "ActiveCellAsRange":
                    {
                        if (sender == this.ActiveSelection)
                        {
                            this.ActiveCellAsRange = this.ActiveSelection.ActiveCellAsRange;
                        }
                        break;
                    }

                case "ActiveTab":
                    {
                        if (sender == _tabManager)
                        {
                            QueueInvalidation(InternalFlags.ActiveTabChanged);
                        }
                        break;
                    }
                case "IsNextItemOutOfView":
                case "IsPreviousItemOutOfView":
                    {
                        if (sender == _tabManager)
                        {
                            this.QueueInvalidation(InternalFlags.NotifyCanExecuteChanged);
                        }
                        break;
                    }
                case "TabInEdit":
                    {
                        if (sender == _tabManager)
                        {
                            this.QueueInvalidation(InternalFlags.VerifyIsRenamingWorksheet);
                        }
                        break;
                    }
            }
        }

        /// <summary>
        /// Static forwarder that takes the control first and passes the other arguments unchanged
        /// to the instance handler.
        /// </summary>
        static void OnPrivateSubObjectPropertyChanged(Spreadsheet ctrl, object sender, string property, object extraInfo)
        {
            ctrl.OnPrivateSubObjectPropertyChanged(sender, property, extraInfo);
        }

        /// <summary>
        /// A null or empty property name, the usual signal that all properties changed, or a
        /// CanUndo or CanRedo change queues undo and redo verification. Other undo manager
        /// properties are ignored.
        /// </summary>
        static void OnUndoManagerPropertyChanged(Spreadsheet ctrl, object sender, PropertyChangedEventArgs e)
        {
            string name = e.PropertyName;
            if (String.IsNullOrEmpty(name) || name == "CanUndo" || name == "CanRedo")
            {
                ctrl.QueueInvalidation(InternalFlags.NeedsCanUndoRedoVerification);
            }
        }

        /// <summary>
        /// The order is: pane manager, tab manager, selection format cache, name cache, command
        /// availability, formula bar, workbook dirty state, the pending-change hook, then per-type
        /// side effects. Each predicate runs only while its flag is unset, so a burst of changes
        /// evaluates each predicate at most until its flag is set.
        /// </summary>
        private void OnWorkbookChange<TContext, TValue>(TContext context, ChangeInfo<TContext, TValue> changeInfo)
            where TContext : IChangeInfoContext
        {
            SpreadsheetPaneManager worksheetManager = _sheetManager;

            // The sheet the change belongs to, or null for a change with no sheet.
            var hackSheet = changeInfo.GetSheet(context);
            if (worksheetManager != null)
            {
                // Changes on other sheets skip the pane manager and the active-cell check
                // entirely.
                if (worksheetManager.Worksheet == hackSheet || hackSheet == null)
                {
                    worksheetManager.NotifySheetChange<TContext, TValue>(context, changeInfo);

                    var flags = GetFlag(InternalFlags.NeedsFormulaBarValueVerification | InternalFlags.ActiveCellValue);
                    if (!flags)
                    {
                        if (IsActiveCellValueDirtiedBy(changeInfo))
                        {
                            QueueInvalidation(InternalFlags.NeedsFormulaBarValueVerification | InternalFlags.ActiveCellValue);
                        }
                    }
                }
            }

            if (_tabManager != null)
            {
                // Unlike the pane manager, the tab manager receives every change, whatever its
                // sheet.
                _tabManager.NotifyChange(changeInfo);
            }

            // The selection format cache is dirtied directly instead of through a queued flag.
            if (!_activeSelectionCellFormat.IsDirty)
            {
                if (IsActiveSelectionCellFormatDirtiedBy(changeInfo))
                {
                    DirtyActiveSelectionCellFormat();
                }
            }

            // The cache is dropped and verification is queued only when at least one of the two is
            // not already in that state.
            if (_sortedSimpleNamedReferences == null && GetFlag(InternalFlags.NeedsNameBoxValueVerification))
            {
                // We only need to set this to null if it wasn't already not null, and we weren't going to verify it anyway.
            }
            else if (IsSimpleNamedReferenceDirtiedBy(changeInfo))
            {
                _sortedSimpleNamedReferences = null;
                QueueInvalidation(InternalFlags.NeedsNameBoxValueVerification);
            }

            if (!GetFlag(InternalFlags.NotifyCanExecuteChanged))
            {
                if (IsNotifyCanExecuteDirtiedBy(changeInfo))
                {
                    QueueInvalidation(InternalFlags.NotifyCanExecuteChanged);
                }
            }

            if (!GetFlag(InternalFlags.NeedsFormulaBarValueVerification))
            {
                if (IsFormulaValueDirtiedBy(changeInfo))
                {
                    QueueInvalidation(InternalFlags.NeedsFormulaBarValueVerification);
                }
            }

            if (!GetFlag(InternalFlags.NeedsWorkbookDirtiedNotification))
            {
                if (IsWorkbookDirtiedBy(changeInfo))
                {
                    QueueInvalidation(InternalFlags.NeedsWorkbookDirtiedNotification);
                }
            }

            // The view is told only when this flag goes from unset to set; further changes while
            // it stays set send no further notice.
            if (!GetFlag(InternalFlags.HasPendingChangeNotification))
            {
                this.SetFlag(InternalFlags.HasPendingChangeNotification, true);
                this.ViewResolved.OnHasPendingChangeNotification();
            }

            switch (changeInfo.ChangeType)
            {
                case ExcelChangeAction.ChangeWorkbookProperty:
                    {
                        // While the pane manager reacts to a CurrentFormat change, synchronization
                        // is suspended. The finally block resumes it even if the reaction throws.
                        // The workbook's undo history is then cleared.
                        if (changeInfo.Name == "CurrentFormat")
                        {
                            this.SuspendSynchronization();
                            try
                            {
                                if (_sheetManager != null)
                                {
                                    _sheetManager.OnCurrentFormatChanged();
                                }
                            }
                            finally
                            {
                                this.ResumeSynchronization(true);
                            }

                            this.ClearUndoHistory(_cachedUndoManager, this.Workbook);
                        }
                        break;
                    }
                case ExcelChangeAction.ChangeDisplayOptionsProperty:
                    {
                        // A display options change queues a fresh read of both the headers and the
                        // gridlines settings, whatever property changed.
                        QueueInvalidation(InternalFlags.NeedsShowHeadersInitialization | InternalFlags.NeedsShowGridlinesInitialization);
                        break;
                    }
                case ExcelChangeAction.ChangeWorksheetProperty:
                case ExcelChangeAction.ChangeSheetProperty:
                case ExcelChangeAction.ChangeChartsheetProperty:
                    {
                        string name = changeInfo.Name;
                        // History is cleared only when the sheet is now protected. Unprotecting a
                        // sheet keeps its undo history.
                        if (name == "IsProtected" && hackSheet != null && hackSheet.IsProtected)
                        {
                            // clear out any undo operations when locking a sheet
                            // Give chance to clean the operations of a hidden sheets as well
                            this.ClearUndoHistory(hackSheet);
                        }
                        break;
                    }
            }
        }
        #endregion Event handlers
    }
}
