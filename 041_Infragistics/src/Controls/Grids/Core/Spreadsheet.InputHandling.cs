/*
 * Handles user input for the spreadsheet control. It ends cell editing and tab renaming, and turns
 * key presses, typed text and mouse wheel moves into commands, edits or scrolling. It also reacts
 * to the select-all button, to splitter double clicks and to name box entries. Name box text
 * becomes a table, column, row or reference selection, or else a new workbook name built from the
 * current selection. Cell drop-downs for cell values, list validation and table total rows are
 * built into a DropDownState, placed over the cell and shown by the resolved view. Most actions
 * that change selection or open a drop-down first leave edit mode through TryExitEditMode or
 * ForceExitEditMode.
 */
namespace Infragistics.Controls.Grids.Core
{
    #region Using directives.

    using Infragistics.Collections;
    using Infragistics.Controls.Core;
    using Infragistics.Core;
    using Infragistics.Documents.Excel;
    using Infragistics.Documents.Excel.CalcEngine;
    using Infragistics.Documents.Excel.Charts;
    using Infragistics.Documents.Excel.FormulaUtilities;
    using Infragistics.Documents.Excel.FormulaUtilities.CalcEngine;
    using Infragistics.Extensions;
    using Infragistics.Portable.Runtime;
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Text;
    using System.Windows.Forms;

    #endregion

    [Widget("XamSpreadsheet")]
    [WFWidget("UltraSpreadsheet", IsLicensed = true)]
    [WidgetDependencyProperty()]
    [WFWidgetEventManager("UltraSpreadsheet", true, true, true)]
    [WfWidgetPropertyChangeId("Infragistics.Win.UltraWinSpreadsheet.PropertyIds",
        "Infragistics.Win.UltraWinSpreadsheet.InternalPropertyIds")]
    [WfWidgetDescription(clrProjectOwner: true)]

    [JSWidget("Spreadsheet")]
    [JSMainWidget("Spreadsheet")]
    [JSWidgetModule("Spreadsheet")]

    [JsonAPIIgnore(),
    XamWrapper()]

    internal partial class Spreadsheet :
        PropertyChangeNotifierExtended, IWidgetInternalObject
    {
        #region Methods

        #region Private Methods

        #region ForceExitEditMode

        /// <summary>
        /// Ends cell editing first and tab renaming second, and returns false at the first one that
        /// refuses. acceptChanges decides whether both are committed or cancelled. Returns true
        /// when neither is active or both end.
        /// </summary>
        internal bool ForceExitEditMode(bool acceptChanges)
        {
            if (IsInEditMode)
            {
                SpreadsheetCellExitModeAction action = acceptChanges
                    ? SpreadsheetCellExitModeAction.AcceptChanges
                    : SpreadsheetCellExitModeAction.CancelChanges;

                // A false result from EndEdit means the editor stayed open, so the tab rename is
                // not touched and the caller must not go on.
                if (!_cellEditManager.EndEdit(action, true, false, true))
                    return false;
            }

            // Only reached once cell editing is over, so a rename that refuses to end still leaves
            // the cell edit finished.
            if (TabInEdit != null && !EndTabRenaming(acceptChanges, true, false))
                return false;

            return true;
        }

        #endregion // ForceExitEditMode

        #region GetActiveCellKeyboardContextMenuPosition

        /// <summary>
        /// Finds the point, relative to the pane and scaled by zoom, where a context menu opened
        /// from the keyboard should appear. The active cell is clamped into the visible row and
        /// column index ranges so the point stays on screen when the cell is scrolled away. For
        /// example, active row 500 with visible rows 20 to 60 uses row 60. A null pane gives the
        /// default point (0, 0).
        /// </summary>
        internal static System.Drawing.PointF GetActiveCellKeyboardContextMenuPosition(SpreadsheetPane activePane, bool isInEditMode = false)
        {
            if (activePane == null)
                return default(System.Drawing.PointF);

            SpreadsheetSelection selection = activePane.ActiveSelection;
            SpreadsheetSelectionContextMenuArea area = SpreadsheetUtilities.GetCellContextMenuArea(selection);
            double zoom = activePane.RowScrollRegion.ZoomLevel;
            SpreadsheetCell activeCell = selection.ActiveCell;

            int column = Math.Min(Math.Max(activeCell.Column, activePane.ColumnScrollRegion.StartIndex), activePane.ColumnScrollRegion.EndIndex);
            int row = Math.Min(Math.Max(activeCell.Row, activePane.RowScrollRegion.StartIndex), activePane.RowScrollRegion.EndIndex);
            bool useRowStartEdge = false;
            bool useColumnStartEdge = false;

            // While editing, the menu is always placed as a cell menu, even when the selection
            // covers whole rows or columns.
            if (isInEditMode)
                area = SpreadsheetSelectionContextMenuArea.Cell;

            // For a column selection the point moves to the start edge of the first visible row,
            // and for a row selection to the start edge of the first visible column. Other areas
            // keep the clamped cell with the default edges.
            switch (area)
            {
                case SpreadsheetSelectionContextMenuArea.Column:
                    row = activePane.RowScrollRegion.StartIndex;
                    useRowStartEdge = true;
                    break;
                case SpreadsheetSelectionContextMenuArea.Row:
                    column = activePane.ColumnScrollRegion.StartIndex;
                    useColumnStartEdge = true;
                    break;
            }

            // The offsets are multiplied by the zoom level to give view units, so an offset of 100
            // at zoom 1.5 becomes 150.
            double x = activePane.ColumnScrollRegion.GetRelativeOffset(column, useColumnStartEdge, true) * zoom;
            double y = activePane.RowScrollRegion.GetRelativeOffset(row, useRowStartEdge, true) * zoom;

            return SpreadsheetUtilities.CreatePoint(x, y);
        }

        #endregion // GetActiveCellKeyboardContextMenuPosition

        #region GetAvailableRange

        /// <summary>
        /// Returns SpreadsheetCellRange.Empty while there is no sheet manager, so callers need no
        /// null check of their own.
        /// </summary>
        internal SpreadsheetCellRange GetAvailableRange()
        {
            if (_sheetManager == null)
                return SpreadsheetCellRange.Empty;

            return _sheetManager.GetAvailableRange();
        }

        #endregion // GetAvailableRange
        #region GetDefaultChartTitle

        /// <summary>
        /// Returns an empty string when the chart has no title object. With exactly one series it
        /// returns that series' name. With several series it returns the name of the only series
        /// holding values, if just one does. Every other case, including a null chartObj or a null
        /// series name, falls back to the localized default title. For example, three series where
        /// only the second has values give the second series' name.
        /// </summary>
        internal string GetDefaultChartTitle(IChartObject chartObj)
        {
            if (chartObj != null)
            {
                WorksheetChart chart = chartObj.Chart;
                ChartTitle title = chart.ChartTitle;

                if (title == null)
                    return string.Empty;

                if (chart.SeriesCollection.Count == 1)
                {
                    SeriesName seriesName = chart.SeriesCollection[0].Name;

                    if (seriesName != null)
                        return seriesName.ToString();
                }
                else
                {
                    // -1 means no series with values has been found yet. A second hit resets it to
                    // -1 and stops the loop, because no single name then applies.
                    int seriesWithValuesIndex = -1;

                    for (int i = 0; i < chart.SeriesCollection.Count; i++)
                    {
                        // A null or zero-length values array counts as a series without values.
                        object[] values = chart.SeriesCollection[i].Values.GetValues();

                        if (values != null && values.Length != 0)
                        {
                            // more than one series has values so there is no single name to use
                            if (seriesWithValuesIndex >= 0)
                            {
                                seriesWithValuesIndex = -1;
                                break;
                            }

                            seriesWithValuesIndex = i;
                        }
                    }

                    if (seriesWithValuesIndex >= 0)
                    {
                        SeriesName seriesName = chart.SeriesCollection[seriesWithValuesIndex].Name;

                        if (seriesName != null)
                            return seriesName.ToString();
                    }
                }
            }

            return GetResourceString("DefaultChartTitle");
        }

        #endregion // GetDefaultChartTitle

        #region GetResourceString

        /// <summary>
        /// Looks up the named resource and formats it with args.
        /// </summary>
        internal string GetResourceString(string resourceName, params object[] args)
        {
            return LocalSR.SR.GetString(resourceName, args);
        }

        #endregion // GetResourceString

        #region Initialize

        /// <summary>
        /// Runs only once. The flag is set before VerifyState, so a call made again during
        /// verification returns at once.
        /// </summary>
        internal void Initialize()
        {
            if (GetFlag(InternalFlags.IsInitialized))
                return;

            SetFlag(InternalFlags.IsInitialized, true);
            VerifyState();
        }

        #endregion // Initialize

        #region OnActiveCellChanging

        /// <summary>
        /// The change of active cell is allowed only when edit mode can be left with changes
        /// accepted. newActiveCell itself is not examined.
        /// </summary>
        internal bool OnActiveCellChanging(SpreadsheetCell newActiveCell)
        {
            return TryExitEditMode(true);
        }

        #endregion // OnActiveCellChanging

        #region OnDoubleClickSplitter

        /// <summary>
        /// A double click snaps the split when the double-clicked splitter, or either of two, still
        /// needs snapping, and removes the split otherwise. When both flags are set the combined
        /// command is used. For example, rowSplitter alone with no snap needed runs
        /// RemoveRowScrollRegionSplit. With neither flag set no command runs.
        /// </summary>
        internal void OnDoubleClickSplitter(bool rowSplitter, bool colSplitter)
        {
            SpreadsheetCommandType? command = null;

            if ((rowSplitter && _sheetManager.NeedsSnapSplit(true)) || (colSplitter && _sheetManager.NeedsSnapSplit(false)))
            {
                if (rowSplitter && colSplitter)
                    command = SpreadsheetCommandType.SnapScrollRegionSplits;
                else if (rowSplitter)
                    command = SpreadsheetCommandType.SnapRowScrollRegionSplit;
                else if (colSplitter)
                    command = SpreadsheetCommandType.SnapColumnScrollRegionSplit;
            }
            else if (rowSplitter && colSplitter)
                command = SpreadsheetCommandType.RemoveScrollRegionSplits;
            else if (rowSplitter)
                command = SpreadsheetCommandType.RemoveRowScrollRegionSplit;
            else if (colSplitter)
                command = SpreadsheetCommandType.RemoveColumnScrollRegionSplit;

            if (command.HasValue)
                ExecuteCommand(command.Value, null, null);
        }

        #endregion // OnDoubleClickSplitter
        #region OnEnterExitChange

        /// <summary>
        /// Called by ResumeSynchronization with false when the suspension count reaches zero; it
        /// does nothing.
        /// </summary>
        internal void OnEnterExitChange(bool isEntering)
        {
        }

        #endregion // OnEnterExitChange
        #region OnMouseDownSelectAllButton

        /// <summary>
        /// Selects the whole available range from the select-all button. Edit mode is left with
        /// changes accepted and the view takes focus. Shift or Ctrl, or the matching sticky
        /// selection mode, decide between extending and adding. Returns false when edit mode cannot
        /// be left, there is no active pane, or the first pane fails to activate. Otherwise it
        /// returns true, even when the range cannot be selected.
        /// </summary>
        internal bool OnMouseDownSelectAllButton(InputProxy input, object context)
        {
            if (!TryExitEditMode(true))
                return false;

            _viewResolved.Focus();

            SpreadsheetPane pane = ActivePane;

            if (pane == null)
                return false;

            Keys modifiers = input.GetModifierKeys();
            SpreadsheetSelection selection = pane.RowScrollRegion.ActiveSelection;
            SpreadsheetCellSelectionMode mode = selection.CellSelectionMode;
            bool extendSelection = (modifiers & Keys.Shift) != 0 || mode == SpreadsheetCellSelectionMode.ExtendSelection;
            bool addToSelection = (modifiers & Keys.Control) != 0 || mode == SpreadsheetCellSelectionMode.AddToSelection;
            bool activationFailed = false;

            // Unless the user only extends, selection moves to the first pane. When that pane
            // cannot be activated the current pane is kept, and that is not treated as a failure.
            if (!extendSelection || addToSelection)
            {
                SpreadsheetPane firstPane = Panes[0];
                ISpreadsheetPaneOwner paneOwner = firstPane.RowScrollRegion.SheetPaneOwner;

                if (paneOwner.CanActivatePane(firstPane))
                {
                    if (paneOwner.ActivatePane(firstPane))
                    {
                        // The first pane's selection is used only if activation really made it the
                        // active pane.
                        if (firstPane == ActivePane)
                        {
                            pane = firstPane;
                            selection = firstPane.Selection;
                        }
                    }
                    else
                    {
                        activationFailed = true;
                    }
                }
            }

            if (activationFailed)
                return false;

            SpreadsheetCellRange availableRange = GetAvailableRange();
            // Extending alone keeps the current active cell, and every other case makes the
            // upper-left visible cell active. For example, Shift alone keeps the active cell and
            // resets the selection to the full range.
            SpreadsheetCell newActiveCell = extendSelection && !addToSelection
                ? selection.ActiveCell
                : pane.VisibleRange.UpperLeft;

            if (CanSelect(availableRange))
            {
                // Only Ctrl without Shift adds the range as a new piece of the selection. Shift
                // with Ctrl, or neither, replaces the selection.
                if (addToSelection && !extendSelection)
                    selection.AddActiveCellRange(availableRange, newActiveCell, true);
                else
                    selection.ResetSelection(availableRange, newActiveCell, true);
            }

            // A right click also shows the select-all context menu at the pointer, after the
            // selection has already changed.
            if (input.GetChangeType() == InputContactChangeType.MouseRightButton)
                ViewResolved.ShowSelectAllContextMenu(context, input.GetRelativePoint());

            return true;
        }

        #endregion // OnMouseDownSelectAllButton
        #region OnNameBoxValueChanged

        /// <summary>
        /// Interprets text typed into the name box. It returns true when the selection changed
        /// through the name box or a new name was created. Invalid input returns the result of
        /// OnUserPrompt, and other failures return false. Shift and Ctrl control how a navigated
        /// range joins the existing selection.
        /// </summary>
        internal bool OnNameBoxValueChanged(string newValue, bool isShiftPressed = false, bool isCtrlPressed = false)
        {
            // An identical value arriving while state verification runs is treated as already
            // applied and returns true without doing anything.
            if (string.Compare(newValue, NameBoxValue, StringComparison.CurrentCultureIgnoreCase) == 0 &&
                GetFlag(InternalFlags.IsVerifyingState) &&
                string.Compare(newValue, NameBoxValue, StringComparison.CurrentCulture) == 0)
            {
                return true;
            }

            SpreadsheetCell activeCell = ActiveCell;
            Workbook workbook = Workbook;
            Worksheet worksheet = ActiveWorksheet;

            if (worksheet == null)
                return false;

            SpreadsheetSelection selection = ActiveSelection;
            SpreadsheetPane pane = ActivePane;

            if (selection == null || pane == null)
                return false;

            // Sticky selection modes act as if Shift or Ctrl were held. Shift is tested first, so
            // ExtendSelection mode only sets Shift.
            if (!isShiftPressed && SelectionMode == SpreadsheetCellSelectionMode.ExtendSelection)
                isShiftPressed = true;
            else if (!isCtrlPressed && SelectionMode == SpreadsheetCellSelectionMode.AddToSelection)
                isCtrlPressed = true;

            // Shift and Ctrl together cancel out into normal selection.
            if (isShiftPressed && isCtrlPressed)
                isShiftPressed = isCtrlPressed = false;

            SelectionSnapshot newSnapshot = null;
            NamedReference createdName = null;

            // Blank text goes back to the selection saved before the last name box navigation, if
            // one was saved.
            if (string.IsNullOrWhiteSpace(newValue))
            {
                if (_previousNameboxSnapshot != null)
                    newSnapshot = _previousNameboxSnapshot;
            }
            else
            {
                string originalValue = newValue;
                newValue = newValue.Trim();

                // A leading "=" is stripped before the text is interpreted. A lone "=" is invalid
                // and raises a prompt with the original text.
                if (newValue.StartsWith("="))
                {
                    if (newValue.Length == 1)
                        return OnUserPrompt(new SpreadsheetUserPromptInfo(SpreadsheetUserPromptTrigger.InvalidNameBoxValue, null, null, originalValue, false));

                    newValue = newValue.Substring(1);
                }

                SpreadsheetCellSelectionMode selectionMode = isShiftPressed
                    ? SpreadsheetCellSelectionMode.ExtendSelection
                    : isCtrlPressed
                        ? SpreadsheetCellSelectionMode.AddToSelection
                        : SpreadsheetCellSelectionMode.Normal;

                SelectionSnapshot currentSnapshot = SelectionSnapshot.Create(worksheet, selection);
                // Table names are checked first and select the table's data area.
                WorksheetTable table = workbook.GetTable(newValue);

                if (table != null)
                {
                    SpreadsheetCellRange tableRange = SpreadsheetUtilities.ToSheetCellRange(table.DataAreaRegion.Address);
                    newSnapshot = currentSnapshot.WithRange(table.Worksheet, tableRange, selectionMode);
                }
                else if (string.Compare(newValue, "c", StringComparison.CurrentCultureIgnoreCase) == 0)
                {
                    SpreadsheetCellRange availableRange = GetAvailableRange();
                    newSnapshot = currentSnapshot.WithRangeAndCell(worksheet,
                        new SpreadsheetCellRange(availableRange.FirstRow, activeCell.Column, availableRange.LastRow, activeCell.Column),
                        new SpreadsheetCell(pane.RowScrollRegion.StartIndex, activeCell.Column),
                        selectionMode);
                }
                else if (string.Compare(newValue, "r", StringComparison.CurrentCultureIgnoreCase) == 0)
                {
                    SpreadsheetCellRange availableRange = GetAvailableRange();
                    newSnapshot = currentSnapshot.WithRangeAndCell(worksheet,
                        new SpreadsheetCellRange(activeCell.Row, availableRange.FirstColumn, activeCell.Row, availableRange.LastColumn),
                        new SpreadsheetCell(activeCell.Row, pane.ColumnScrollRegion.StartIndex),
                        selectionMode);
                }
                else
                {
                    WorksheetRow row = worksheet.Rows[activeCell.Row];
                    short columnIndex = (short)activeCell.Column;
                    bool isNamedReference;
                    // The text is parsed relative to the active cell in the workbook's reference
                    // mode. If that fails, the other mode is tried. Text that parses only as R1C1
                    // while the workbook uses A1 is rejected with a prompt. Text that parses only
                    // as A1 while the workbook uses R1C1 is accepted.
                    RefBase reference = workbook.ParseReference(newValue, workbook.CellReferenceMode, worksheet, row, columnIndex, out isNamedReference, true, false);

                    if (reference == null)
                    {
                        CellReferenceMode otherMode = workbook.CellReferenceMode == CellReferenceMode.R1C1
                            ? CellReferenceMode.A1
                            : CellReferenceMode.R1C1;

                        reference = workbook.ParseReference(newValue, otherMode, worksheet, row, columnIndex, out isNamedReference, false, false);

                        if (reference != null && otherMode == CellReferenceMode.R1C1)
                            return OnUserPrompt(new SpreadsheetUserPromptInfo(SpreadsheetUserPromptTrigger.InvalidNameBoxValue, null, null, originalValue, false));
                    }

                    if (reference != null)
                    {
                        // A named reference is replaced by the reference it points to. If that
                        // cannot be resolved the method returns false without a prompt.
                        if (isNamedReference)
                        {
                            reference = GetReferenceFromNamedReference(reference, row, columnIndex);

                            if (reference == null)
                                return false;
                        }

                        // Turns the reference into a selection in the chosen mode, or prompts when
                        // no selection can be made from it.
                        if (!TryCreateSelectionSnapshot(reference, out newSnapshot, selectionMode))
                            return OnUserPrompt(new SpreadsheetUserPromptInfo(SpreadsheetUserPromptTrigger.InvalidNameBoxValue, null, null, originalValue, false));
                    }
                    else
                    {
                        // the value is not a reference so try to define a name for the current selection
                        if (worksheet.IsProtected)
                            return false;

                        // Reached only for unprotected sheets. VerifyItemName throws for a text
                        // that is not a valid name, and the exception is passed to the prompt.
                        try
                        {
                            workbook.VerifyItemName(newValue, (NamedReferenceBase)null);
                        }
                        catch (Exception ex)
                        {
                            return OnUserPrompt(new SpreadsheetUserPromptInfo(SpreadsheetUserPromptTrigger.InvalidNameBoxValue, null, ex, originalValue, false));
                        }

                        // Built-in names are added scoped to the active worksheet, and all others
                        // to the workbook.
                        bool isBuiltInName = NamedReferenceBase.IsBuiltInName(newValue);
                        // The formula is "=" followed by each selection range, each with the sheet
                        // prefix, joined by the culture's union operator. For example, ranges
                        // A1:B2 and D4 give "=" + prefix + "A1:B2" + union + prefix + "D4".
                        string sheetPrefix = Infragistics.Documents.Excel.Utilities.CreateReferenceString((string)null, worksheet.Name);
                        char unionOperator = FormulaParser.GetUnionOperatorResolved(workbook.CultureResolved);
                        StringBuilder formula = new StringBuilder();

                        formula.Append("=");

                        for (int i = 0, count = selection.CellRanges.Count; i < count; i++)
                        {
                            if (i > 0)
                                formula.Append(unionOperator);

                            formula.Append(sheetPrefix);
                            formula.Append(selection.CellRanges[i].ToString(workbook.CellReferenceMode, false));
                        }

                        try
                        {
                            string formulaText = formula.ToString();

                            if (isBuiltInName)
                                createdName = workbook.NamedReferences.Add(newValue, formulaText, workbook.CellReferenceMode, worksheet);
                            else
                                createdName = workbook.NamedReferences.Add(newValue, formulaText, workbook.CellReferenceMode);
                        }
                        catch (Exception ex)
                        {
                            return OnUserPrompt(new SpreadsheetUserPromptInfo(SpreadsheetUserPromptTrigger.InvalidNameBoxValue, null, ex, originalValue, false));
                        }
                    }
                }
            }

            // Stays false when neither a name nor a new selection came out of the input, for
            // example blank text with no saved snapshot.
            bool result = false;

            if (createdName != null)
            {
                result = true;
            }
            else if (newSnapshot != null)
            {
                // The current selection is saved before the new one is applied, so a later blank
                // entry can return to it.
                _previousNameboxSnapshot = SelectionSnapshot.Create(worksheet, selection);
                // Starts as true only when the new selection differs from the current one. It
                // drops to false if applying the selection changed the name box text.
                result = !newSnapshot.IsSameSelection(worksheet, selection);

                string previousNameBoxValue = NameBoxValue;
                SetSelectionImpl(newSnapshot, true);

                if (result && previousNameBoxValue != NameBoxValue)
                    result = false;
            }

            // Gives focus back to the view only when keyboard focus was already inside it.
            if (_viewResolved.HasKeyboardFocusWithin)
                _viewResolved.Focus();

            // After a name is created, a sticky Shift or Ctrl selection mode is switched back to
            // normal.
            if (result && createdName != null && SelectionMode != SpreadsheetCellSelectionMode.Normal)
                ExecuteCommand(SpreadsheetCommandType.SwitchToNormalSelectionMode, null, null);

            return result;
        }

        #endregion // OnNameBoxValueChanged

        #region OnCellDropDownShowing

        /// <summary>
        /// Decides whether a cell drop-down may open. Filter buttons need an unprotected sheet, or
        /// one that allows filtering. They also need edit mode to be left with changes cancelled,
        /// and a non-null SelectedWorksheets with at most one entry. Other buttons only need edit
        /// mode to be left with changes cancelled. Returns false when there is no sheet manager.
        /// </summary>
        internal bool OnCellDropDownShowing(SpreadsheetDropDownButton btn)
        {
            if (_sheetManager == null)
                return false;

            if (btn.Type == SpreadsheetDropDownButtonType.TableFilter || btn.Type == SpreadsheetDropDownButtonType.WorksheetFilter)
            {
                Worksheet worksheet = _sheetManager.Worksheet;

                if (!worksheet.IsProtected || worksheet.Protection.AllowFiltering)
                {
                    if (!TryExitEditMode(false) || SelectedWorksheets == null || SelectedWorksheets.Length > 1)
                        return false;

                    return true;
                }
            }
            else if (!TryExitEditMode(false))
            {
                return false;
            }

            return true;
        }

        #endregion // OnCellDropDownShowing
        #region OnUserPrompt

        /// <summary>
        /// Raises the prompt event first, so handlers can change the message, whether it shows and
        /// the cancel state. Returns true to mean cancel. When a message box is shown, the user's
        /// button decides. The Cancel button is the default only when cancelling is allowed and
        /// Cancel was already set. When no box is shown, the preset Cancel counts only if
        /// cancelling is allowed.
        /// </summary>
        internal bool OnUserPrompt(SpreadsheetUserPromptInfo promptInfo)
        {
            RaiseUserPromptDisplaying(promptInfo);

            if (promptInfo.DisplayMessageResolved)
            {
                string caption = promptInfo.Caption;
                MessageBoxButtons buttons = promptInfo.AllowCancel ? MessageBoxButtons.OKCancel : MessageBoxButtons.OK;
                DialogResult defaultResult = promptInfo.AllowCancel && promptInfo.Cancel ? DialogResult.Cancel : DialogResult.OK;
                DialogResult result = View.ShowMessageBox(promptInfo.Message, caption, buttons, MessageBoxIcon.None, defaultResult);

                // After the box closes, an edit in the arrow-key navigation mode is toggled with
                // ToggleCellEditMode.
                if (IsInEditMode && CellEditMode == SpreadsheetCellEditMode.ArrowKeysNavigateBetweenCells)
                    ExecuteCommand(SpreadsheetCommandType.ToggleCellEditMode, null, null);

                return result == DialogResult.Cancel;
            }

            return promptInfo.AllowCancel && promptInfo.Cancel;
        }

        #endregion // OnUserPrompt
        #region OnViewInitialized

        /// <summary>
        /// Lets the sheet manager react first, then queues a refresh of the formula bar and the
        /// active cell value.
        /// </summary>
        internal void OnViewInitialized()
        {
            if (_sheetManager != null)
                _sheetManager.OnViewInitialized();

            QueueInvalidation(InternalFlags.NeedsFormulaBarValueVerification | InternalFlags.ActiveCellValue);
        }

        #endregion // OnViewInitialized

        #region PerformEnterKeyNavigation

        /// <summary>
        /// reverse flips the configured Enter direction, so reverse navigation from a downward
        /// setting moves up.
        /// </summary>
        private void PerformEnterKeyNavigation(bool reverse)
        {
            Direction direction = SpreadsheetUtilities.ToDirection(EnterKeyNavigationDirection);

            if (reverse)
                direction = SpreadsheetUtilities.FlipDirection(direction);

            _sheetManager.PerformEnterKeyNavigation(direction);
        }

        #endregion // PerformEnterKeyNavigation

        #region ProcessKeyDown

        /// <summary>
        /// Finds every command bound to the key and modifiers that fits the current state, and runs
        /// them all. The non-short-circuit "|" makes each command run even after an earlier one
        /// reported handled. Returns true if any command handled the key.
        /// </summary>
        internal bool ProcessKeyDown(Keys key, Keys modifierKeys)
        {
            bool handled = false;
            LongValue state = GetCurrentState(LongValue.All(), null);
            IEnumerable<int> commands = _commands.GetMatchingCommands(key, modifierKeys, state);

            if (commands != null)
            {
                foreach (int command in commands)
                    handled = ExecuteCommand((SpreadsheetCommandType)command, null, this, state) | handled;
            }

            return handled;
        }

        #endregion // ProcessKeyDown

        #region ProcessMouseWheel

        /// <summary>
        /// The wheel is ignored and false returned while there is no sheet manager, a tab is being
        /// renamed or a captured mouse operation is running. Otherwise the sheet manager handles it
        /// and true is returned.
        /// </summary>
        internal bool ProcessMouseWheel(double delta, bool isZoom, bool isHorizontal = false)
        {
            if (_sheetManager == null || TabInEdit != null || _mouseOperationWithCapture != null)
                return false;

            _sheetManager.OnMouseWheel(delta, isZoom, isHorizontal);
            return true;
        }

        #endregion // ProcessMouseWheel

        #region ProcessPendingChangeNotification

        /// <summary>
        /// Handles a deferred change notification once. The flag is cleared before VerifyState, so
        /// a notification raised during verification is kept for the next call.
        /// </summary>
        internal void ProcessPendingChangeNotification()
        {
            if (GetFlag(InternalFlags.HasPendingChangeNotification))
            {
                SetFlag(InternalFlags.HasPendingChangeNotification, false);
                VerifyState();
            }
        }

        #endregion // ProcessPendingChangeNotification

        #region ProcessTextInput

        /// <summary>
        /// Starts editing the active cell from typed text unless editing is already under way.
        /// Without force, the text must hold at least one whitespace, letter, digit, punctuation or
        /// symbol character. Control text alone is ignored. With force the check is skipped and the
        /// text is passed on as given.
        /// </summary>
        internal bool ProcessTextInput(string text, bool force = false)
        {
            if (IsInEditMode)
                return false;

            bool hasInputCharacter = false;

            if (!string.IsNullOrEmpty(text) && !force)
            {
                foreach (char ch in text)
                {
                    if (char.IsWhiteSpace(ch) || char.IsLetterOrDigit(ch) ||
                        char.IsPunctuation(ch) || char.IsSymbol(ch))
                    {
                        hasInputCharacter = true;
                        break;
                    }
                }
            }

            if (!hasInputCharacter && !force)
                return false;

            string initialText = null;

            // Text equal to Environment.NewLine, or a single CR or LF, starts editing with no
            // initial text, so Enter opens the editor empty. For example, "a" starts the editor
            // holding "a" and "\r" starts it empty. Longer text that contains line breaks is kept.
            if (!string.IsNullOrEmpty(text) && text != Environment.NewLine &&
                (text.Length > 1 || text.IndexOfAny(new char[] { '\r', '\n' }) < 0))
            {
                initialText = text;
            }
            else if (force)
            {
                initialText = text;
            }

            _cellEditManager.BeginEdit(ActiveCell, true, initialText, false, false);
            return true;
        }

        #endregion // ProcessTextInput

        #region ResumeSynchronization

        /// <summary>
        /// Must be paired with each suspension. When the counter reaches zero it calls
        /// OnEnterExitChange(false) and then verifies state, unless verify is false or a
        /// verification is already running.
        /// </summary>
        internal void ResumeSynchronization(bool verify = true)
        {
            _suspendSynchronizationCount--;

            if (_suspendSynchronizationCount == 0)
                OnEnterExitChange(false);

            if (_suspendSynchronizationCount == 0 && verify && !GetFlag(InternalFlags.IsVerifyingState))
                VerifyStateImpl();
        }

        #endregion // ResumeSynchronization

        #region ShowCellDropDown

        /// <summary>
        /// Shows the drop-down for a cell button. Filter buttons go to the view's filter menu.
        /// Other buttons fill a DropDownState with item texts, a selected index and a selection
        /// callback, then compute bounds covering the cell and the button. Returns false when
        /// showing is refused, required data is missing or the view declines.
        /// </summary>
        internal bool ShowCellDropDown(SpreadsheetPane pane, SpreadsheetDropDownButton btn)
        {
            // The state is created before the permission check so that it is ready for the
            // callbacks built below.
            DropDownState state = new DropDownState();
            state.Owner = this;

            if (!OnCellDropDownShowing(btn))
                return false;

            if (btn.Type == SpreadsheetDropDownButtonType.TableFilter || btn.Type == SpreadsheetDropDownButtonType.WorksheetFilter)
                return ViewResolved.ShowFilterMenu(pane, btn);

            SpreadsheetPaneManager sheetManager = _sheetManager;
            state.ws = sheetManager.Worksheet;
            state.cellRange = sheetManager.GetCellRange(btn.RowIndex, btn.ColumnIndex);

            // The row may be null when it has never been created. Later code checks for that
            // before reading cell text.
            WorksheetRow row = state.ws.Rows.GetIfCreated(state.cellRange.FirstRow);
            state.dropdownItems = new List<string>();
            state.selectedIndex = -1;
            state.onSelected = null;

            switch (btn.Type)
            {
                case SpreadsheetDropDownButtonType.CellValues:
                    {
                        CellValuesState cellValues = new CellValuesState();
                        cellValues.Outer = state;
                        cellValues.uniqueTexts = new HashSet<string>();
                        // When the cell belongs to a table, the scan is limited to the table's
                        // data area. Otherwise the whole column from row 0 to the workbook's last
                        // row is scanned.
                        cellValues.sourceTable = state.ws.GetCellAssociatedTableInternal(state.cellRange.FirstRow, (short)state.cellRange.FirstColumn);

                        Func<WorksheetRow, int, bool> addRowValue = new Func<WorksheetRow, int, bool>(cellValues.AddRowValue);
                        WorksheetTable sourceTable = cellValues.sourceTable;
                        int firstRow = sourceTable != null ? sourceTable.DataAreaRegion.FirstRow : 0;
                        int lastRow = sourceTable != null ? sourceTable.DataAreaRegion.LastRow : state.ws.Workbook.MaxRowCount - 1;
                        int rowIndex;

                        // collect the values above the cell
                        if (state.cellRange.FirstRow > firstRow &&
                            (sourceTable == null || !sourceTable.IsHeaderRowVisible || state.cellRange.FirstRow > sourceTable.WholeTableAddress.FirstRowIndex))
                        {
                            rowIndex = state.cellRange.FirstRow - 1;

                            foreach (WorksheetRow current in state.ws.Rows.GetItemsInRange(firstRow, state.cellRange.FirstRow - 1, false))
                            {
                                if (!addRowValue(current, rowIndex))
                                    break;

                                rowIndex--;
                            }
                        }

                        // collect the values below the cell
                        if (state.cellRange.FirstRow < lastRow &&
                            (sourceTable == null || !sourceTable.IsTotalsRowVisible || state.cellRange.FirstRow < sourceTable.WholeTableAddress.LastRowIndex))
                        {
                            rowIndex = state.cellRange.FirstRow + 1;

                            foreach (WorksheetRow current in state.ws.Rows.GetItemsInRange(state.cellRange.FirstRow + 1, lastRow))
                            {
                                if (!addRowValue(current, rowIndex))
                                    break;

                                rowIndex++;
                            }
                        }

                        // The unique texts are sorted with the default string comparer before
                        // display.
                        state.dropdownItems.AddRange(cellValues.uniqueTexts);
                        state.dropdownItems.Sort();
                        state.onSelected = new Action<int>(state.SelectCellValue);
                        break;
                    }
                case SpreadsheetDropDownButtonType.ListValidation:
                    {
                        ListValidationState listValidation = new ListValidationState();
                        listValidation.Outer = state;

                        // The rule is looked up for the single first cell of the range. A cell
                        // without a list validation rule gets no drop-down.
                        WorksheetRegionAddress address = new WorksheetRegionAddress(state.cellRange.FirstRow, state.cellRange.FirstRow, (short)state.cellRange.FirstColumn, (short)state.cellRange.FirstColumn);
                        ListDataValidationRule rule = state.ws.DataValidationRules.FindRule(address) as ListDataValidationRule;

                        if (rule == null)
                            return false;

                        // Literal list entries are parsed with the cell's format, so
                        // CustomEditValue entries show their own text.
                        CustomEditValueParser parser = new CustomEditValueParser(this, state.ws.GetCellFormatElementReadOnly(row, (short)state.cellRange.FirstColumn));
                        listValidation.listValues = rule.GetValues(new Func<string, object>(parser.ParseValue));

                        // Literal values are used when the rule has them. Otherwise the rule's
                        // values are calculated for the cell. Cell references give the cell's
                        // value and its displayed text, and other results give their resolved
                        // value and its string. values is filled in step with dropdownItems, so
                        // the index of a picked item finds its value.
                        if (listValidation.listValues != null)
                        {
                            foreach (object value in listValidation.listValues)
                            {
                                if (value is CustomEditValue)
                                    state.dropdownItems.Add(((CustomEditValue)value).Text);
                                else
                                    state.dropdownItems.Add(value != null ? value.ToString() : string.Empty);
                            }
                        }
                        else
                        {
                            ArrayProxy calculatedValues = rule.GetCalculatedValues(new WorksheetCellAddress(state.cellRange.FirstRow, (short)state.cellRange.FirstColumn), true);

                            if (calculatedValues == null)
                                return false;

                            List<object> values = new List<object>();

                            foreach (ExcelCalcValue calcValue in (IEnumerable<ExcelCalcValue>)calculatedValues)
                            {
                                if (calcValue.IsReference)
                                {
                                    IExcelCalcReference calcReference = calcValue.ToReference(false);
                                    CellCalcReference cellReference = ExcelCalcEngine.GetInternalContext(calcReference) as CellCalcReference;

                                    if (cellReference != null)
                                    {
                                        values.Add(cellReference.Row.GetCellValue(cellReference.ColumnIndex));
                                        state.dropdownItems.Add(cellReference.Row.GetCellText(cellReference.ColumnIndex, TextFormatMode.IgnoreCellWidth));
                                        continue;
                                    }
                                }

                                object resolvedValue = CalcUtilities.GetValueFormExcelCalcValue(calcValue.GetResolvedValue(false, false), true);
                                values.Add(resolvedValue);
                                state.dropdownItems.Add(resolvedValue != null ? resolvedValue.ToString() : string.Empty);
                            }

                            listValidation.listValues = values.ToArray();
                        }

                        string currentText = row != null
                            ? row.GetCellText(state.cellRange.FirstColumn, TextFormatMode.IgnoreCellWidth)
                            : string.Empty;

                        // Selects the item whose text matches the cell's current text exactly.
                        // IndexOf gives -1 when there is no match, so nothing is preselected.
                        state.selectedIndex = state.dropdownItems.IndexOf(currentText);
                        state.onSelected = new Action<int>(listValidation.SelectListValue);
                        break;
                    }
                case SpreadsheetDropDownButtonType.TotalRow:
                    {
                        TotalRowState totalRow = new TotalRowState();
                        totalRow.Outer = state;
                        // A total-row drop-down needs the cell's table and returns false without
                        // one.
                        totalRow.table = state.ws.GetCellAssociatedTableInternal(state.cellRange.FirstRow, (short)state.cellRange.FirstColumn);

                        if (totalRow.table == null)
                            return false;

                        totalRow.paramSeparator = FormulaParser.GetUnionOperatorResolved(state.ws.Workbook.CultureResolved);

                        Formula currentFormula = row == null ? null : row.GetCellFormula(state.cellRange.FirstColumn);
                        // The cell's current formula is kept as R1C1 text, or null when there is
                        // no row or no formula. The selected index starts at 0, the None entry.
                        totalRow.currentFormulaStr = currentFormula != null ? currentFormula.ToString(CellReferenceMode.R1C1) : null;
                        state.selectedIndex = 0;
                        totalRow.results = new List<string>();

                        Action<string, int> addFunction = new Action<string, int>(totalRow.AddTotalFunction);

                        // The None item at index 0 is paired with a null result, which keeps
                        // results aligned with the item list.
                        state.dropdownItems.Add(GetResourceString("TotalRow_None"));
                        totalRow.results.Add(null);

                        // Each call passes a resource name and a number to AddTotalFunction, in
                        // the order the items are added after None.
                        addFunction("TotalRow_Average", 101);
                        addFunction("TotalRow_Count", 103);
                        addFunction("TotalRow_CountNumbers", 102);
                        addFunction("TotalRow_Max", 104);
                        addFunction("TotalRow_Min", 105);
                        addFunction("TotalRow_Sum", 109);
                        addFunction("TotalRow_StdDev", 107);
                        addFunction("TotalRow_Var", 110);

                        state.onSelected = new Action<int>(totalRow.SelectTotalFunction);
                        break;
                    }
            }

            // The cell's box runs from the start edge of the first column to the end edge of the
            // last. A one-column range reuses the first position. Top and bottom come from the
            // first row, and all values are scaled by zoom. For example, column edges at 100 and
            // 164 at zoom 2 give left 200 and right 328, a width of 128.
            WorksheetItemPosition firstColumnPosition = pane.ColumnScrollRegion.GetItemPosition(state.cellRange.FirstColumn);
            WorksheetItemPosition lastColumnPosition = state.cellRange.Width == 1
                ? firstColumnPosition
                : pane.ColumnScrollRegion.GetItemPosition(state.cellRange.LastColumn);
            WorksheetItemPosition rowPosition = pane.RowScrollRegion.GetItemPosition(state.cellRange.FirstRow);

            double zoom = pane.ColumnScrollRegion.ZoomLevel;
            double left = pane.ColumnScrollRegion.GetRelativeOffset(firstColumnPosition, true, true) * zoom;
            double right = pane.ColumnScrollRegion.GetRelativeOffset(lastColumnPosition, false, true) * zoom;
            double top = pane.RowScrollRegion.GetRelativeOffset(rowPosition, true, true) * zoom;
            double bottom = pane.RowScrollRegion.GetRelativeOffset(rowPosition, false, true) * zoom;

            Infragistics.Portable.Rect bounds = new Infragistics.Portable.Rect(left, top, right - left, bottom - top);
            // The button's render bounds are merged in so the drop-down is placed relative to both
            // the cell and its button.
            bounds.Union(btn.RenderBounds);

            // The view displays the items and preselected index. state.OnItemSelected receives the
            // chosen index and hands it to the callback set for the button type.
            return ViewResolved.ShowCellDropDown(pane, bounds, state.dropdownItems, state.selectedIndex, new Action<int>(state.OnItemSelected));
        }

        #endregion // ShowCellDropDown

        #endregion // Private Methods

        #endregion // Methods
    }
}
