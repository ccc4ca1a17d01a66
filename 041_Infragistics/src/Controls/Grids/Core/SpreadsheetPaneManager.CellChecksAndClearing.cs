/*
 * Decides whether selection-driven edits such as inserting or deleting cells, merging, selecting,
 * entering edit mode and creating array formulas are allowed, and carries out the clearing of
 * contents, formats, sorts, filters and validation circles. The checks read worksheet protection,
 * the tables on the selected tabs and the active pane's selection. The clearing methods act on
 * every selected tab and use the active pane's cell ranges unless they are given others.
 * ClearCellContents and ClearFormats first reject selections that cut through merged cells, then
 * resolve protection or blocking regions, and only then modify cells, so nothing changes when an
 * early check fails. The file also builds the value and format information used when a cell is
 * edited.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Documents.Excel;

namespace Infragistics.Controls.Grids.Core
{

    /// <summary>
    /// A manager class that handles the functionality for SpreadsheetPaneItem instances.
    /// </summary>
    internal partial class SpreadsheetPaneManager : PropertyChangeNotifierExtended,
        ISpreadsheetPaneOwner
    {
        #region Methods

        #region Internal

        #region InsertCell/DeleteCell

        /// <summary>
        /// Returns true if the insert or delete cell functionality can be performed based on the worksheet protection.
        /// </summary>
        /// <param name="isInsert">True to verify insert.  False to verify delete.</param>
        internal bool CanInsertOrDeleteCells(bool isInsert)
        {
            // Check protection first.
            if (_worksheet.IsProtected)
            {
                // Protection only narrows what is allowed, so an unprotected worksheet returns
                // true without looking at the selection. With protection on, a missing active pane
                // refuses the action.
                var pane = ActivePane;
                if (pane == null)
                    return false;

                var selection = pane.ActiveSelection;
                // Under protection only whole-row or whole-column selections qualify. A plain cell
                // selection such as B2:C4 has neither and is refused.
                if (selection.SelectedColumns.Count == 0 && selection.SelectedRows.Count == 0)
                {
                    return false;
                }
                // Mixed and overlapping selections are both refused before the protection
                // permission flags are consulted.
                if (selection.HasMixedCellSelection)
                    return false;
                if (selection.HasOverlappingRanges)
                    return false; // Can't insert/delete when ranges overlap

                var protection = _worksheet.Protection;

                // Column permissions apply when any column is selected, and row permissions apply
                // otherwise. isInsert picks the insert flag or the delete flag, so deleting
                // selected columns needs AllowDeletingColumns.
                if (selection.SelectedColumns.Count > 0)
                {
                    if (!(isInsert ? protection.AllowInsertingColumns : protection.AllowDeletingColumns))
                        return false;
                }
                else
                {
                    if (!(isInsert ? protection.AllowInsertingRows : protection.AllowDeletingRows))
                        return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Returns true if the active table's rows can be inserted or deleted based on the current selection.
        /// </summary>
        /// <param name="isInsert">True to verify insert.  False to verify delete.</param>
        internal bool CanInsertOrDeleteTableRows(bool isInsert)
        {
            // VerifyState runs before ActiveTable and ActivePane are read.
            this.VerifyState();

            var table = this.ActiveTable;
            if (table != null)
            {
                var selection = this.ActivePane?.Selection;
                if (selection != null)
                {
                    // Without a visible header row the index is -1, which no span starting at zero
                    // or above can include, so every selected span passes the loop.
                    int headerRowIndex = table.IsHeaderRowVisible ? table.HeaderRow.Index : -1;

                    // A selection row intersecting the headerRow only allows deleting the whole table.
                    var selectedRows = selection.AllRows;
                    // Take a table spanning rows 4 to 10 with its header at row 4. A selected span
                    // of 3-5 covers the header, so insert returns false, and delete also returns
                    // false because the span does not reach row 10. A span of 2-12 covers the
                    // whole table, so delete returns true. The first span that touches the header
                    // decides the result, and later spans are not examined.
                    for (int i = 0; i < selectedRows.Count; i++)
                    {
                        var selectedRow = selectedRows[i];
                        if (selectedRow.Start <= headerRowIndex && selectedRow.End >= headerRowIndex)
                        {
                            return !isInsert && selectedRow.Start <= table.WholeTableAddress.FirstRowIndex &&
                                  selectedRow.End >= table.WholeTableAddress.LastRowIndex;
                        }
                    }
                    // No selected span touches the header, so inserting or deleting rows inside
                    // the table body is allowed.
                    return true;
                }
            }
            // This is also false when there is no active table, or when the pane has no
            // selection.
            return false;
        }

        #endregion //InsertCell/DeleteCell

        #region MergeCells

        /// <summary>
        /// Returns true if the merge functionality can be performed.
        /// </summary>
        /// <returns>True if the action can occur, false otherwise</returns>
        internal bool CanPerformMerge()
        {
            // With no active pane there is nothing to check, so merging is reported as allowed.
            var pane = this.ActivePane;
            if (pane != null)
            {
                // Each selected cell range is tested against every table on every selected tab,
                // not only the active worksheet. Any overlap, even a partial one, returns false at
                // once.
                foreach (var range in pane.Selection.CellRanges)
                {
                    var regionAddress = SpreadsheetUtilities.ToWorksheetRegionAddress(range);
                    foreach (var tabInfo in _tabManager.SelectedTabs)
                    {
                        foreach (var table in tabInfo.Worksheet.Tables)
                        {
                            if (regionAddress.IntersectsWith(table.WholeTableAddress))
                                return false; // Cannot merge a portion of a table.
                        }
                    }
                }
            }
            return true;
        }

        #endregion //MergeCells

        #region RemoveHyperlinks

        /// <summary>
        /// Verifies whether removing the hyperlinks can be performed
        /// </summary>
        /// <param name="removeHyperlinkStyle">True when the hyperlink style should be removed.</param>
        /// <param name="lockedRangeInfo">Information about the locked ranges, or null.</param>
        /// <returns>Whether there are hyperlinks in the currently selected cells</returns>
        internal bool CanRemoveHyperlinks(bool removeHyperlinkStyle, LockedEditRangeInfoForOperation lockedRangeInfo = null)
        {
            // Delegates to RemoveHyperlinks with true as its second argument and discards the out
            // value. ClearCellContents calls the same method with false in that position.
            return RemoveHyperlinks(removeHyperlinkStyle, true, out var _, lockedRangeInfo);
        }

        #endregion //RemoveHyperlinks

        #region CanSelect

        /// <summary>
        /// Returns true if the given cell can be selected.
        /// </summary>
        internal bool CanSelect(SpreadsheetCell cell)
        {
            // Only a protected worksheet restricts selection. UnlockedCellsOnly allows the cell
            // when IsUnlocked reports its row and column as unlocked, and NoSelections refuses
            // everything. Any other mode falls through to true.
            if (_worksheet.IsProtected)
            {
                switch (_worksheet.Protection.SelectionMode)
                {
                    case WorksheetProtectedSelectionMode.UnlockedCellsOnly:
                        if (!IsUnlocked(cell.Row, cell.Column))
                            return false;
                        break;
                    case WorksheetProtectedSelectionMode.NoSelections:
                        return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Returns true if the given range can be selected.
        /// </summary>
        internal bool CanSelect(SpreadsheetCellRange range)
        {
            // Follows the same rules as the single-cell overload, but IsUnlocked is asked about
            // the whole rectangle from FirstRow/FirstColumn to LastRow/LastColumn on the active
            // worksheet.
            if (_worksheet.IsProtected)
            {
                switch (_worksheet.Protection.SelectionMode)
                {
                    case WorksheetProtectedSelectionMode.UnlockedCellsOnly:
                        if (!this.IsUnlocked(_worksheet, range.FirstRow, range.FirstColumn, range.LastRow,
                                range.LastColumn))
                        {
                            return false;
                        }

                        break;
                    case WorksheetProtectedSelectionMode.NoSelections:
                        return false;
                }
            }

            return true;
        }
        #endregion //CanSelect

        #region CanEnterEditMode

        /// <summary>
        /// Returns true if the cell can enter edit mode.
        /// </summary>
        internal bool CanEnterEditMode(SpreadsheetCell cell)
        {
            // Unprotected worksheets allow editing. Otherwise the single cell is wrapped in
            // one-element worksheet and address arrays so the general protected-action check can
            // be reused.
            if (_worksheet.IsProtected)
            {
                var worksheets = new Worksheet[] { _worksheet };
                var addresses = new WorksheetRegionAddress[]
                    {new WorksheetRegionAddress(cell.Row, cell.Row, (short)cell.Column, (short)cell.Column)};
                var result = CanPerformProtectedAction(worksheets, addresses, false, true, true);
                // When the first check asks for reverification, it is repeated once with the final
                // argument false. A second ReverifyProtection is not retried; like every result
                // other than ContinueWithoutValidation, it blocks edit mode.
                if (result == ProtectedActionResult.ReverifyProtection)
                {
                    result = CanPerformProtectedAction(worksheets, addresses, false, true, false);
                }
                if (result != ProtectedActionResult.ContinueWithoutValidation)
                    return false;
            }
            return true;
        }

        #endregion //CanEnterEditMode

        #region CanCreateArrayFormula
        internal bool CanCreateArrayFormula(SpreadsheetCellRange range)
        {
            // Each selected tab is checked on its own, and resolvedLocked is reset for each tab.
            // Every tab's cells in the range must therefore share one resolved locked state,
            // though different tabs may differ from each other.
            foreach (var tabInfo in _tabManager.SelectedTabs)
            {
                bool? resolvedLocked = null;
                var result = EnumerateFormats(tabInfo.Worksheet, range.FirstRow, range.FirstColumn, range.LastRow, range.LastColumn, f =>
                {
                    // The first format seen seeds resolvedLocked and passes. Each later format
                    // passes only when its locked state equals that seed, so the sequence locked,
                    // locked, unlocked yields true, true, false.
                    var locked = f.LockedResolved == ExcelDefaultableBoolean.True;
                    if (resolvedLocked == null)
                    {
                        resolvedLocked = locked;
                        return true;
                    }
                    return locked == resolvedLocked.Value;
                });
                // A false result from the enumeration is treated as a locked-state mismatch. The
                // user gets a non-cancellable prompt, and no further tabs are examined.
                if (!result)
                {
                    // Array formulas require that the cells all have the same locked state.
                    _onPrompt(new SpreadsheetUserPromptInfo(SpreadsheetUserPromptTrigger.InvalidArrayFormulaLockedState, canCancel: false));
                    return false;
                }
            }
            return true;
        }
        #endregion // CanCreateArrayFormula

        #region CellInNextSelectionRange
        internal void CellInNextSelectionRange(bool next)
        {
            var pane = this.ActivePane;
            if (pane != null)
            {
                var selection = pane.Selection;

                // Moves the active cell to the upper-left cell of the next or previous selection
                // range, wrapping at both ends.
                var delta = next ? 1 : -1;

                var count = selection.CellRanges.Count;
                // Adding count before the modulo keeps the index non-negative when stepping back.
                // With three ranges, stepping back from index 0 gives (0 - 1 + 3) % 3 = 2, and
                // stepping forward from index 2 gives (2 + 1 + 3) % 3 = 0.
                var newIndex = (selection.ActiveCellRangeIndex + delta + count) % count;

                var selectionRange = selection.CellRanges[newIndex];
                // If the target range's upper-left cell cannot be selected under protection, the
                // active cell stays where it was rather than moving on to another range.
                if (CanSelect(selectionRange.UpperLeft))
                {
                    selection.SetActiveCell(selectionRange.UpperLeft, newIndex);
                }
            }
        }
        #endregion // CellInNextSelectionRange

        #region ChangeIndent

        internal void ChangeIndent(bool increase)
        {
            // The protection state is nullable, and negating null gives null, which ?? maps to
            // true. Both a false state and an undetermined state therefore produce the prompt and
            // stop the change.
            var selectedTabProtectionResult = GetSelectedTabProtectionState(WorksheetProtectionType.FormattingCells);
            if (!selectedTabProtectionResult ?? true)
            {
                // Error state.
                _onPrompt(new SpreadsheetUserPromptInfo(SpreadsheetUserPromptTrigger.InvalidProtectedWorksheetChange, canCancel: false));
                return;
            }

            // The indent adjustment is handed to IndentHelper with this manager only after the
            // protection check passes.
            IndentHelper.ChangeIndent(this, increase);
        }

        #endregion //ChangeIndent

        #region CircleInvalidData

        internal void CircleInvalidData()
        {
            // The circle count is taken before CircleCellsWithInvalidData and compared after it.
            // The layout is marked dirty when circles existed beforehand or the count changed, and
            // left alone when there were none before and none after.
            var count = _worksheet.CellsWithInvalidValueCircles.Count;
            _worksheet.CircleCellsWithInvalidData();
            if (count != 0 || count != _worksheet.CellsWithInvalidValueCircles.Count)
                this.IsLayoutDirty = true;
        }

        #endregion //CircleInvalidData

        #region ClearCellContents

        /// <summary>
        /// Clears the contents in the selected cells.  Also removes any hyperlinks associated with the cell.
        /// </summary>
        internal SpreadsheetOperationResult ClearCellContents(SpreadsheetUserPromptTrigger promptTrigger, bool canCancel,
            SpreadsheetCellRange[] ranges = null, LockedEditRangeInfoForOperation lockedRangeInfoForActiveWorksheet = null)
        {
            // Without explicit ranges, the active pane's current cell ranges are used. If there is
            // no pane either, nothing is cleared and Success is still returned.
            if (ranges == null)
            {
                var pane = this.ActivePane;
                if (pane != null && ranges == null)
                    ranges = pane.Selection.CellRanges.ToArray();
            }

            if (ranges != null)
            {
                // Can't clear cells if selection intersecting merged cells.
                if (this.DoesSelectionIntersectMergedCells(true, true))
                    return SpreadsheetOperationResult.Cancelled;

                #region Determine if Clear Will Fail or Will Cause a Merged Cell or a DataTable Overwrite in Each Tab

                // Regions for the same ranges are gathered from every selected tab, so the
                // blocking check covers every sheet the clear will touch.
                List<WorksheetRegion> regionsToCheck = new List<WorksheetRegion>();
                foreach (var tabInfo in _tabManager.SelectedTabs)
                {
                    var worksheet = tabInfo.Worksheet;
                    regionsToCheck.AddRange(SpreadsheetUtilities.GetWorksheetRegions(worksheet, ranges));
                }

                WorksheetRegion[] regionsToRemoveValuesFrom = regionsToCheck.ToArray();

                // Determine whether any regions block the clear operation.
                HashSet<IRegionBlockingValue> invalidRegions = new HashSet<IRegionBlockingValue>();
                try
                {
                    // VerifyBlockedRegions collects blocking values into invalidRegions. If it
                    // throws, the exception is shown through the prompt and the method stops
                    // before any cell changes; a prompt returning true maps to Cancelled and false
                    // maps to Error.
                    Utilities.VerifyBlockedRegions(regionsToRemoveValuesFrom, invalidRegions);
                }
                catch (Exception ex)
                {
                    if (_onPrompt(new SpreadsheetUserPromptInfo(promptTrigger, ex: ex, canCancel: canCancel)))
                        return SpreadsheetOperationResult.Cancelled;
                    else
                        return SpreadsheetOperationResult.Error;
                }

                // The blocking regions don't cancel the operation; they are removed from their regions instead,
                // unless they are locked on the protected active worksheet.
                var anyLocked = false;
                foreach (var region in invalidRegions)
                {
                    // Locked-range info is consulted only for blocking values on the active
                    // worksheet when it is protected. Values lying on locked cells are kept and
                    // recorded in anyLocked so that one prompt can be shown at the end. All other
                    // blocking values are removed from their regions before any cell values are
                    // cleared.
                    if (lockedRangeInfoForActiveWorksheet != null)
                    {
                        var worksheet = region.BlockedRegion.Worksheet;
                        if (worksheet.IsProtected && worksheet == _worksheet)
                        {
                            var worksheetInfo = lockedRangeInfoForActiveWorksheet.GetWorksheetInfo(worksheet);
                            var regionAddress = region.BlockedRegion.Address;
                            if (!IsUnlocked(worksheet, regionAddress.FirstRowIndex, regionAddress.FirstColumnIndex,
                                    regionAddress.LastRowIndex, regionAddress.LastColumnIndex, worksheetInfo))
                            {
                                anyLocked = true;
                                continue;
                            }
                        }
                    }

                    region.RemoveFromRegion();
                }
                #endregion //Determine if Clear Will Fail or Will Cause a Merged Cell or a DataTable Overwrite in Each Tab

                #region Clear Contents

                // sortAddresses holds the ranges as worksheet addresses and is reused for the
                // table, filter and table column formula steps on every tab.
                var sortAddresses = SpreadsheetUtilities.ToWorksheetRegionAddress(ranges);

                // When several tabs are selected, a tab whose tables intersect the ranges is
                // skipped with a prompt instead of being cleared. An EditError trigger turns this
                // check off.
                bool checkIntersectsTable = _tabManager.SelectedTabs.Count > 1 && promptTrigger != SpreadsheetUserPromptTrigger.EditError;

                foreach (var tabInfo in _tabManager.SelectedTabs)
                {
                    var worksheet = tabInfo.Worksheet;

                    if (checkIntersectsTable && this.IntersectsTable(worksheet, sortAddresses))
                    {
                        this._onPrompt(new SpreadsheetUserPromptInfo(SpreadsheetUserPromptTrigger
                            .ModifyTableForMultipleWorksheets, worksheet: worksheet, canCancel: canCancel));
                        continue;
                    }

                    // Locked-cell filtering applies only on the active worksheet, and only when it
                    // is protected and locked-range info was supplied. Other tabs are cleared
                    // without lock checks.
                    var worksheetInfo = worksheet.IsProtected && worksheet == _worksheet && lockedRangeInfoForActiveWorksheet != null ? lockedRangeInfoForActiveWorksheet.GetWorksheetInfo(worksheet) : null;

                    // Walking the tables from the end lets RemoveAt delete a table without
                    // shifting the indexes still to be visited. A table is removed only when a
                    // single selection address contains it completely; a partial overlap leaves it
                    // in place.
                    var tables = worksheet.Tables;

                    // First remove all tables contained in the selection.
                    for (int i = tables.Count - 1; i >= 0; i--)
                    {
                        WorksheetTable table = tables[i];
                        var tableAddress = table.WholeTableAddress;
                        for (int j = 0; j < sortAddresses.Length; j++)
                        {
                            WorksheetRegionAddress addr = sortAddresses[j];
                            if (addr.Contains(tableAddress))
                            {
                                tables.RemoveAt(i, false);
                                break;
                            }
                        }
                    }

                    var filter = worksheet.FilterSettings.Region;
                    // The filter region is cleared when any selection address fully contains the
                    // region's first row.
                    if (filter != null && filter.Height > 0)
                    {
                        var sortAddress = filter.Address.WithLastRowIndex(filter.Address.FirstRowIndex);
                        for (int j = 0; j < sortAddresses.Length; j++)
                        {
                            WorksheetRegionAddress addr = sortAddresses[j];
                            if (addr.Contains(sortAddress))
                            {
                                worksheet.FilterSettings.ClearRegion();
                                break;
                            }
                        }
                    }

                    // Implicit cell value changes are suppressed while values are set to null, and
                    // the earlier setting is restored in finally even if clearing throws.
                    var prevPreventImplicitSetCellValueChanges = worksheet.PreventImplicitSetCellValueChanges;
                    worksheet.PreventImplicitSetCellValueChanges = true;
                    try
                    {
                        var rows = worksheet.Rows;

                        foreach (var range in ranges)
                        {
                            var rangeInfo = worksheetInfo != null ? LockedEditRangeInfoForCellRange.Create(worksheetInfo, range.FirstRow, range.FirstColumn, range.LastRow, range.LastColumn) : null;
                            foreach (var row in worksheet.Rows.GetItemsInRange(range.FirstRow, range.LastRow))
                            {
                                var rowIndex = row.Index;

                                for (int rowColumnIndex = range.FirstColumn; rowColumnIndex <= range.LastColumn; rowColumnIndex++)
                                {
                                    // GetCellRange gives the merged range that contains the cell,
                                    // or the cell itself. For a merged range, the first visible
                                    // cell is treated as the one holding the value, and the
                                    // upper-left cell is used if there is no visible cell.
                                    var cellRange = GetCellRange(rowIndex, rowColumnIndex, worksheet);
                                    var cell = cellRange.UpperLeft;
                                    if (!cellRange.IsSingleCell)
                                    {
                                        var firstVisibleCell = GetFirstVisibleCell(cellRange, worksheet);
                                        if (firstVisibleCell != null)
                                            cell = firstVisibleCell.Value;
                                    }

                                    // A merged value is cleared only once, from the row and column
                                    // of its value cell. Take merged B2:D3 (rows 1-2, columns 1-3)
                                    // with value cell B2. On row 1 at column 1 the value is
                                    // cleared; at column 2 the value cell's column 1 lies behind,
                                    // so the index jumps to 3 and the loop moves past the region.
                                    // On row 2 the value cell is on another row, so the region is
                                    // skipped.
                                    if (cell.Row == rowIndex &&
                                        cell.Column >= rowColumnIndex)
                                    {
                                        if (rangeInfo != null)
                                        {
                                            // A locked cell is left untouched unless the
                                            // locked-range info marks it as unlocked. Each skipped
                                            // cell sets anyLocked so that one prompt is shown
                                            // after all tabs are done.
                                            var format = worksheet.GetCellFormatElementReadOnly(row, (short)cell.Column);
                                            if (format.LockedResolved == ExcelDefaultableBoolean.True &&
                                                !rangeInfo.IsUnlocked(rowIndex, cell.Column))
                                            {
                                                anyLocked = true;
                                                continue;
                                            }
                                        }
                                        row.SetCellValue(cell.Column, null);
                                    }
                                    else
                                    {
                                        // Skip past the rest of the merged cell range.
                                        rowColumnIndex = cellRange.LastColumn;
                                    }
                                }
                            }
                        }
                    }
                    finally
                    {
                        worksheet.PreventImplicitSetCellValueChanges = prevPreventImplicitSetCellValueChanges;
                    }

                    bool anyHyperlinkStyleChanges;
                    // After the values are cleared, this tab's hyperlinks in the ranges are
                    // removed with false for the style argument, and table column formulas are
                    // updated for the cleared addresses.
                    RemoveHyperlinks(false, false, out anyHyperlinkStyleChanges, worksheet, ranges);

                    SpreadsheetUtilities.UpdateTableColumnFormula(worksheet, sortAddresses, null);
                }

                // The protection prompt comes after every tab is processed. Unlocked cells are
                // therefore cleared even when some locked ones were skipped, and the result is
                // still Success.
                if (anyLocked)
                {
                    _onPrompt(new SpreadsheetUserPromptInfo(SpreadsheetUserPromptTrigger.InvalidProtectedWorksheetChange, canCancel: false));
                }

                #endregion //Clear Contents
            }

            return SpreadsheetOperationResult.Success;
        }

        #endregion //ClearCellContents

        #region ClearFormats

        /// <summary>
        /// Clears the formatting from the selected areas of the cell to the default formatting.
        /// </summary>
        internal void ClearFormats(bool verifyNotIntersectingMergedCells, bool verifyCanClearFormats, bool canPromptForPassword = true)
        {
            var pane = this.ActivePane;
            if (pane == null)
                return;

            // Merged regions touched by the selection are collected here so they can be unmerged
            // later. The method returns without changes when DoesSelectionIntersectMergedCells
            // reports true.
            HashSet<WorksheetMergedCellsRegion> mergedCellRegionsToRemove = new HashSet<WorksheetMergedCellsRegion>();
            if (this.DoesSelectionIntersectMergedCells(true, verifyNotIntersectingMergedCells, mergedCellRegionsToRemove))
                return;

            // Cached up front to avoid multiple calls over the course of the operation.
            var selection = pane.Selection;

            if (verifyCanClearFormats)
            {
                // When formatting is not allowed on the selected tabs, whether the state is false
                // or undetermined, the protected-action check decides what happens. SkipOperation
                // stops; ReverifyProtection reruns the whole method once with password prompting
                // off; any other result continues.
                var selectedTabProtectionResult = GetSelectedTabProtectionState(WorksheetProtectionType.FormattingCells);
                if (!selectedTabProtectionResult ?? true)
                {
                    switch (CanPerformProtectedAction(selection, contiguousEditsOnly: false, showPromptOnFailure: true, canPromptForPassword: canPromptForPassword))
                    {
                        case ProtectedActionResult.SkipOperation: return;

                        case ProtectedActionResult.ReverifyProtection:
                            ClearFormats(verifyNotIntersectingMergedCells, verifyCanClearFormats: true, canPromptForPassword: false);
                            return;
                    }
                }
            }

            // Merged regions are removed only after every check has passed, so a refused operation
            // leaves them intact.
            foreach (var region in mergedCellRegionsToRemove)
                region.Worksheet.MergedCellsRegions.Remove(region);

            var workbook = _worksheet.Workbook;
            // The Normal built-in style's format is the baseline. Cells and column blocks are
            // compared against it to decide what needs resetting.
            WorkbookStyle normalStyle = workbook.Styles.GetBuiltInStyle(BuiltInStyleType.Normal);
            var normalStyleCellFormat = normalStyle.StyleFormatInternal;

            foreach (SpreadsheetTabInfo tabInfo in _tabManager.SelectedTabs)
            {
                Worksheet worksheet = tabInfo.Worksheet;

                foreach (var selectionRange in selection.CellRanges)
                {
                    // For whole-row selections the per-row format branch below is skipped. For
                    // whole-column selections the column-block gap filling is skipped, because
                    // those row and column formats are reset after the cell loop.
                    bool clearedRows = selection.IsRowSelection(selectionRange);
                    bool clearedColumns = selection.IsColumnSelection(selectionRange);
                    bool anyClearedRowsInColumn = false;

                    // firstColumn holds the block index of the range's first column. The flag
                    // array is allocated only for non-column selections and is indexed by block
                    // index minus firstColumn, with one flag per column block the range spans.
                    int firstColumn = worksheet.GetColumnBlockIndex((short)selectionRange.FirstColumn);

                    bool[] anyClearedRowsInColumnByColumn = null;
                    if (clearedColumns == false)
                    {
                        int lastColumn = worksheet.GetColumnBlockIndex((short)selectionRange.LastColumn);
                        anyClearedRowsInColumnByColumn = new bool[lastColumn - firstColumn + 1];
                        for (int i = firstColumn; i <= lastColumn; i++)
                        {
                            var columnBlock = worksheet.ColumnBlocks[i];
                            var cellFormat = columnBlock.CellFormat;
                            // A block needs clearing when its format is not empty, is not the
                            // Normal style's own element, and either uses a non-normal style or
                            // differs from Normal in an option it sets.
                            bool anyClearedRowsInColumnBlock =
                                cellFormat.IsEmpty == false &&
                                columnBlock.CellFormat != normalStyleCellFormat &&
                                (
                                    (cellFormat.Style != null && !cellFormat.Style.IsNormalStyle) ||
                                    WorksheetCellFormatProxy.HasDifferences(cellFormat, normalStyleCellFormat,
                                    Utilities.GetCellFormatValues(cellFormat.FormatOptions)));

                            anyClearedRowsInColumnByColumn[i - firstColumn] = anyClearedRowsInColumnBlock;

                            anyClearedRowsInColumn |= anyClearedRowsInColumnBlock;
                        }

                        // The discarded indexer access runs only for its effect of making each row
                        // in the range exist, so the row loop below visits every one of them.
                        if (anyClearedRowsInColumn)
                        {
                            // Make sure the rows exist so the column formatting can be cleared from their cells.
                            for (int r = selectionRange.FirstRow; r <= selectionRange.LastRow; r++)
                            {
                                _ = worksheet.Rows[r];
                            }
                        }
                    }

                    foreach (var row in worksheet.Rows.GetItemsInRange(selectionRange.FirstRow, selectionRange.LastRow))
                    {
                        // In a non-row selection, a row with its own non-normal format has every
                        // cell in the range reset to format options 0 and the Normal style,
                        // whether or not the cell holds data.
                        if (!clearedRows && row.HasCellFormat && row.CellFormatInternal.Element != normalStyleCellFormat)
                        {
                            // The row has its own formatting, so every cell in the range is reset.
                            for (int columnIndex = selectionRange.FirstColumn; columnIndex <= selectionRange.LastColumn; columnIndex++)
                            {
                                row.GetCellFormatInternal((short)columnIndex, true).FormatOptions = 0;
                                row.GetCellFormatInternal((short)columnIndex, true).Style = normalStyle;
                            }
                        }
                        else
                        {
                            WorksheetColumnBlock columnBlock = null;
                            int columnBlockIndex = -1;
                            int selectionColumnIndex = selectionRange.FirstColumn;
                            // Otherwise only the cells that GetCellsWithData returns are visited.
                            // selectionColumnIndex tracks the next column not yet handled, so the
                            // gaps between those cells can be filled from the column-block flags.
                            foreach (var blockCellValue in row.GetCellsWithData(selectionRange.FirstColumn, selectionRange.LastColumn, true))
                            {
                                if (anyClearedRowsInColumn && !clearedColumns && selectionColumnIndex != blockCellValue.ColumnIndex)
                                {
                                    // Gap columns in unflagged blocks are skipped by jumping to
                                    // the block's last column. Take range columns 0-9, with block
                                    // 0-2 flagged, block 3-9 unflagged, and data only in column 5.
                                    // Columns 0-2 are reset; at column 3 the index jumps to 9 and
                                    // the loop ends; column 5 is then handled as a data cell.
                                    for (; selectionColumnIndex < blockCellValue.ColumnIndex; selectionColumnIndex++)
                                    {
                                        if (columnBlock == null || selectionColumnIndex > columnBlock.LastColumnIndex)
                                        {
                                            columnBlockIndex = worksheet.GetColumnBlockIndex((short)selectionColumnIndex);
                                            columnBlock = worksheet.ColumnBlocks[columnBlockIndex];
                                        }

                                        if (anyClearedRowsInColumnByColumn[columnBlockIndex - firstColumn] == false)
                                        {
                                            selectionColumnIndex = columnBlock.LastColumnIndex;
                                        }
                                        else
                                        {
                                            row.GetCellFormatInternal((short)selectionColumnIndex, true).FormatOptions = 0;
                                            row.GetCellFormatInternal((short)selectionColumnIndex, true).Style = normalStyle;
                                        }
                                    }
                                }

                                // The cached block is refreshed only when the column moves past
                                // the block's last index, so consecutive cells in one block reuse
                                // it.
                                if (columnBlock == null || blockCellValue.ColumnIndex > columnBlock.LastColumnIndex)
                                {
                                    columnBlockIndex = worksheet.GetColumnBlockIndex(blockCellValue.ColumnIndex);
                                    columnBlock = worksheet.ColumnBlocks[columnBlockIndex];
                                }

                                // Clear the cell if it has its own formatting or its column block has formatting to clear.
                                bool clearCellFormatting =
                                    blockCellValue.HasFormat &&
                                    blockCellValue.CellFormatData != normalStyleCellFormat ||
                                    (anyClearedRowsInColumnByColumn != null &&
                                     anyClearedRowsInColumnByColumn[columnBlockIndex - firstColumn]);

                                if (clearCellFormatting)
                                {
                                    row.GetCellFormatInternal(blockCellValue.ColumnIndex, true).FormatOptions = 0;
                                    row.GetCellFormatInternal(blockCellValue.ColumnIndex, true).Style = normalStyle;
                                }

                                // Advancing past the data cell keeps the gap and trailing loops
                                // from resetting it a second time.
                                selectionColumnIndex = blockCellValue.ColumnIndex + 1;
                            }

                            // Columns after the last data cell, up to the end of the range, are
                            // handled like the gaps: only those in flagged blocks are reset.
                            if (anyClearedRowsInColumn && !clearedColumns)
                            {
                                // Clear all remaining formats.
                                for (; selectionColumnIndex <= selectionRange.LastColumn; selectionColumnIndex++)
                                {
                                    if (columnBlock == null || selectionColumnIndex > columnBlock.LastColumnIndex)
                                    {
                                        columnBlockIndex = worksheet.GetColumnBlockIndex((short)selectionColumnIndex);
                                        columnBlock = worksheet.ColumnBlocks[columnBlockIndex];
                                    }

                                    if (anyClearedRowsInColumnByColumn[columnBlockIndex - firstColumn] == false)
                                    {
                                        selectionColumnIndex = columnBlock.LastColumnIndex;
                                    }
                                    else
                                    {
                                        row.GetCellFormatInternal((short)selectionColumnIndex, true).Style = normalStyle;
                                        row.GetCellFormatInternal((short)selectionColumnIndex, true).FormatOptions = 0;
                                    }
                                }
                            }
                        }
                    }
                }

                WorksheetCellFormatData cellFormatElementToClear;

                // A fresh Normal-type format is used to reset the row and column formats of
                // whole-row and whole-column selections.
                cellFormatElementToClear = new WorksheetCellFormatData(worksheet.Workbook, WorksheetCellFormatType.Normal);

                // In each selected row span, rows that have their own format are reset. The flags
                // passed keep cell values and skip the spill check.
                foreach (var clearedColumns in selection.SelectedRows)
                {
                    foreach (var rowToClear in worksheet.Rows.GetItemsInRange(clearedColumns.Start, clearedColumns.End))
                    {
                        if (rowToClear.HasCellFormat)
                        {
                            rowToClear.CellFormatInternal.SetFormatting(cellFormatElementToClear,
                                CellFormatValueChangedOptions.CellHiddenSetFormatting |
                                CellFormatValueChangedOptions.IgnoreSpillCheck |
                                CellFormatValueChangedOptions.IsNotNormal |
                                CellFormatValueChangedOptions.DoNotClearCellValue);
                        }
                    }
                }

                // Columns are reset only in blocks whose format differs from the workbook default.
                // After each block, c jumps to the block's last column, so the next pass starts at
                // the following block; for example, selected columns 2-8 with a block covering 0-5
                // reset columns 2-5 and then continue at 6.
                var defaultElement = worksheet.Workbook.CellFormats.DefaultElement;
                foreach (var clearedColumns in selection.SelectedColumns)
                {
                    for (int c = clearedColumns.Start; c <= clearedColumns.End; c++)
                    {
                        var columnBlock = worksheet.GetColumnBlock((short)c);
                        if (columnBlock.CellFormat != null && defaultElement.EqualsInternal(columnBlock.CellFormat) == false)
                        {
                            int end = Math.Min(clearedColumns.End, columnBlock.LastColumnIndex);
                            for (int cc = c; cc <= end; cc++)
                            {
                                worksheet.Columns[cc].CellFormatInternal.SetFormatting(cellFormatElementToClear, CellFormatValueChangedOptions.CellReferenceChanged);
                            }
                        }

                        c = columnBlock.LastColumnIndex;
                    }
                }

                var conditionalFormatCollection = worksheet.ConditionalFormats;

                // Conditional formats on this tab lose the parts of their regions that fall inside
                // the selection ranges. With no conditional formats, the address conversion is
                // skipped.
                if (conditionalFormatCollection.Count > 0)
                {
                    var regionAddresses = SpreadsheetUtilities.ToWorksheetRegionAddress(selection.CellRanges);

                    SpreadsheetUtilities.RemoveConditionalFormatRegions(worksheet, regionAddresses);
                }
            }
        }

        #endregion //ClearFormats

        #region ClearSortAndFilters
        internal void ClearSortAndFilters()
        {
            // An active table takes precedence: only its filters and sort conditions are cleared,
            // and the worksheet-level filter is left untouched. Without a table, the worksheet's
            // filters and sort conditions are cleared only when a filter region exists.
            var table = this.ActiveTable;

            // If in a table, clear the filters and sorts only in the table.
            if (table != null)
            {
                table.ClearFilters();
                table.ClearSortConditions();
            }
            else if (_worksheet.FilterSettings.Region != null)
            {
                _worksheet.FilterSettings.ClearFilters();
                _worksheet.FilterSettings.SortSettings.SortConditions.Clear();
            }
        }
        #endregion // ClearSortAndFilters

        #region ClearValidationCircles

        internal void ClearValidationCircles()
        {
            // Layout is marked dirty only when there were circles to clear.
            if (this._worksheet.CellsWithInvalidValueCircles.Count > 0)
            {
                this._worksheet.CellsWithInvalidValueCircles.Clear();
                this.IsLayoutDirty = true;
            }
        }

        #endregion //ClearValidationCircles

        #region CreateCellEditInfo

        internal SpreadsheetCellEditInfo CreateCellEditInfo(SpreadsheetCell cell)
        {
            SpreadsheetCellValueInfo cellValueInfo;
            WorksheetCellFormatData cellFormat;

            // For a merged cell, the format and value come from the region's top-left cell, so
            // editing any cell of the region shows the same content.
            var mergedRegion =
                _worksheet.GetCellAssociatedMergedCellsRegion(cell.Row, (short)cell.Column);
            if (mergedRegion == null)
            {
                // A plain cell reads its own row. The merged case instead passes GetIfCreated's
                // result for the region's first row, which can be null.
                var row = _worksheet.Rows[cell.Row];
                cellFormat = GetCellFormatElementReadOnly(row, cell.Row, (short)cell.Column);
                cellValueInfo = CreateCellInfo(row, (short)cell.Column);
            }
            else
            {
                cellFormat = GetCellFormatElementReadOnly(_worksheet.Rows.GetIfCreated(mergedRegion.FirstRow), mergedRegion.FirstRow, mergedRegion.FirstColumnInternal);
                cellValueInfo = CreateCellInfo(mergedRegion);
            }

            // The visited-hyperlink state is nullable and goes to InitializeFormatter unchanged.
            // Only true marks the edit info as visited.
            var hasVisitedLink = GetHasVisitedHyperlink(_worksheet.GetCellHyperlink(cellValueInfo.RowWithValue,
                cellValueInfo.StartRowIndex, cellValueInfo.StartColumnIndex));

            InitializeFormatter(cellValueInfo, hasVisitedLink, cellFormat);

            return new SpreadsheetCellEditInfo(cellValueInfo, cellFormat, hasVisitedLink == true);
        }
        #endregion // CreateCellEditInfo

        #region CreateCellInfo
        internal SpreadsheetCellValueInfo CreateCellInfo(WorksheetMergedCellsRegion region)
        {
            var addresses = region.Address;
            // The merged-cell info spans the region's full address, while the value and
            // conditional format are taken from its top-left position.
            return new SpreadsheetCellValueInfo
            {
                StartColumnIndex = (short)addresses.FirstColumnIndex,
                StartRowIndex = addresses.FirstRowIndex,
                EndColumnIndex = addresses.LastColumnIndex,
                EndRowIndex = addresses.LastRowIndex,
                IsMergedCell = true,
                RowWithValue = region.TopRow,
                ColumnIndexForValue = (short)region.FirstColumn,
                Value = region.Value,
                ConditionalFormat = _inViewPaneInfo.ViewCache.GetConditionalFormat(addresses.FirstRowIndex, addresses.FirstColumnIndex)
            };
        }
        internal SpreadsheetCellValueInfo CreateCellInfo(WorksheetRow row, short columnIndex)
        {
            var rowIndex = row.Index;
            // A single cell starts and ends at the same row and column, so its info is a one-cell
            // span that reads the value directly from the row.
            return new SpreadsheetCellValueInfo
            {
                StartColumnIndex = columnIndex,
                EndColumnIndex = columnIndex,
                StartRowIndex = rowIndex,
                EndRowIndex = rowIndex,
                IsMergedCell = false,
                RowWithValue = row,
                ColumnIndexForValue = columnIndex,
                Value = row.GetCellValue((int)columnIndex),
                ConditionalFormat = _inViewPaneInfo.ViewCache.GetConditionalFormat(rowIndex, columnIndex)
            };
        }
        #endregion // CreateCellInfo

        #region DoesCellHaveValue
        internal bool DoesCellHaveValue(int row, int column)
        {
            // Looks up the row and then its cell block through lookups that do not create them. A
            // missing row or block means there is no value, and false is returned.
            var rowRef = _worksheet.Rows.GetIfCreated(row);
            if (rowRef != null)
            {
                var blockRef = rowRef.TryGetCellBlock((short)column);
                if (blockRef != null)
                {
                    if (blockRef.DoesCellHaveValue((short)column))
                        return true;
                }
            }

            return false;
        }

        private bool DoesCellHaveValue(WorksheetMergedCellsRegion region)
        {
            // A merged region counts as having a value when its top-left cell has one.
            var address = region.Address;
            return DoesCellHaveValue(address.FirstRowIndex, address.FirstColumnIndex);
        }
        #endregion // DoesCellHaveValue

        #endregion Internal

        #endregion //Methods
    }
}
