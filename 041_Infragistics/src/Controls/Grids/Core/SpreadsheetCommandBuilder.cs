/*
 * Builds the two tables a spreadsheet CommandMap is made from: a requirement per command, keyed by
 * the command's int value, and a flat list of key bindings. InitializeRequirements passes each
 * command group through the AddDefinitions overloads, which turn SpreadsheetStatesLow and
 * SpreadsheetStatesHigh flags into a disallowed and a required LongValue mask and store one shared
 * Requirement under every command in the group. AddItems passes each key binding through AddItem,
 * which adds the int.MinValue bit to the disallowed mask, works out which modifier keys are not
 * required, and can append a companion ExitEndMode binding. The static entry points each create a
 * fresh builder, fill one or both collections, and hand them out. The two collections never read
 * each other, so a command can have a key binding without a requirement entry, or the reverse.
 */
using System.Collections.Generic;
using System.Windows.Forms;
using System.Linq;
using Infragistics.Controls.Core;
using Infragistics.Core;
using Requirement = Infragistics.Controls.Core.CommandMap.Requirement;
using KeyMapping = Infragistics.Controls.Core.CommandMap.KeyMapping;

namespace Infragistics.Controls.Grids.Core
{
    /// <summary>
    /// Internal class that contains the hardocoded key mappings per command and corrosponding states.
    /// </summary>
    internal class SpreadsheetCommandBuilder
    {

        #region SpreadsheetCommandBuilder

        #region Member Variables

        /// <summary>
        /// Maps a command's int value to its Requirement. Only the LongValue AddDefinitions
        /// overload writes here, and it assigns through the indexer, so a command listed again
        /// replaces its earlier entry. All commands named in one AddDefinitions call share a single
        /// Requirement instance.
        /// </summary>
        private readonly Dictionary<int, Requirement> _requirements;
        /// <summary>
        /// Key bindings in the order AddItem appended them. Several entries can share a key and
        /// modifiers and differ only in their state masks.
        /// </summary>
        private readonly List<KeyMapping> _items;
        /// <summary>
        /// Has no initializer, so it keeps LongValue's default value. AddItems uses it as none, and
        /// the three-argument AddItem passes it for both masks.
        /// </summary>
        private static readonly LongValue Zero;

        #endregion // Member Variables

        #region Constructor

        /// <summary>
        /// Private, so only the static methods below create builders. Each call therefore starts
        /// from new, empty collections, and nothing carries over from one call to the next.
        /// </summary>
        private SpreadsheetCommandBuilder()
        {
            _items = new List<KeyMapping>();
            _requirements = new Dictionary<int, Requirement>();
        }

        #endregion // Constructor

        #region Private Methods

        #region InitializeRequirements

        /// <summary>
        /// Registers the state rules for every command group. Every call names the disallowed
        /// states before the required ones. The four-flag calls give Low disallowed, High
        /// disallowed, Low required and High required, in that order. A call whose first two flag
        /// arguments are both Low goes to the Low-only overload, which fills both High halves with
        /// SpreadsheetStatesHigh.All; the four-flag calls also write All wherever they add no flag
        /// of their own.
        /// </summary>
        private void InitializeRequirements( )
        {
            // Pane activation lists HasFrozenPanes as disallowed and HasMultiplePanes as required.
            // This is the Low-only form, so no High flag such as IsRenamingWorksheet is listed.
            this.AddDefinitions(
                SpreadsheetStatesLow.HasFrozenPanes,
                SpreadsheetStatesLow.HasMultiplePanes,
                SpreadsheetCommandType.ActivateNextPane,
                SpreadsheetCommandType.ActivatePreviousPane);

            // Each snap command requires the specific split it acts on. SnapScrollRegionSplits,
            // two calls down, requires HasMultiplePanes instead of a particular split.
            this.AddDefinitions(
                SpreadsheetStatesLow.HasFrozenPanes,
                SpreadsheetStatesLow.HasColumnScrollRegionSplit,
                SpreadsheetCommandType.SnapColumnScrollRegionSplit);

            this.AddDefinitions(
                SpreadsheetStatesLow.HasFrozenPanes,
                SpreadsheetStatesLow.HasRowScrollRegionSplit,
                SpreadsheetCommandType.SnapRowScrollRegionSplit);

            this.AddDefinitions(
                SpreadsheetStatesLow.HasFrozenPanes,
                SpreadsheetStatesLow.HasMultiplePanes,
                SpreadsheetCommandType.SnapScrollRegionSplits);

            // The remove commands put All in the disallowed slot, so HasFrozenPanes is not listed
            // against them, unlike the snap commands above. The parentheses around All do not
            // change the value.
            this.AddDefinitions(
                (SpreadsheetStatesLow.All),
                SpreadsheetStatesLow.HasColumnScrollRegionSplit,
                SpreadsheetCommandType.RemoveColumnScrollRegionSplit);

            this.AddDefinitions(
                SpreadsheetStatesLow.All,
                SpreadsheetStatesLow.HasRowScrollRegionSplit,
                SpreadsheetCommandType.RemoveRowScrollRegionSplit);

            this.AddDefinitions(
                SpreadsheetStatesLow.All,
                SpreadsheetStatesLow.HasMultiplePanes,
                SpreadsheetCommandType.RemoveScrollRegionSplits);

            // From here on, most groups use the four-flag form so they can also list the High flag
            // IsRenamingWorksheet as disallowed. The two Low flags joined with | form one
            // disallowed mask that carries both bits.
            this.AddDefinitions(
                SpreadsheetStatesLow.IsInEditMode | SpreadsheetStatesLow.IsWorksheetProtected,
                SpreadsheetStatesHigh.IsRenamingWorksheet,
                SpreadsheetStatesLow.HasWorksheet,
                SpreadsheetStatesHigh.All,
                SpreadsheetCommandType.PickFromDropDownList);

            // Table Tab movement is the one navigation group that requires a High flag, HasTable,
            // on top of HasWorksheet. Both of its disallowed halves are All.
            this.AddDefinitions(
                SpreadsheetStatesLow.All,
                SpreadsheetStatesHigh.All,
                SpreadsheetStatesLow.HasWorksheet,
                SpreadsheetStatesHigh.HasTable,
                SpreadsheetCommandType.CellInTableLeft,
                SpreadsheetCommandType.CellInTableRight
                );

            // Selection and selection-extending movement requires only HasWorksheet. It uses the
            // Low-only overload, so neither edit mode nor renaming is listed against it here; the
            // key bindings in AddItems add their own masks for these commands.
            this.AddDefinitions(
                SpreadsheetStatesLow.All,
                SpreadsheetStatesLow.HasWorksheet,
                SpreadsheetCommandType.CellInSelectionAbove,
                SpreadsheetCommandType.CellInSelectionBelow,
                SpreadsheetCommandType.CellInSelectionRight,
                SpreadsheetCommandType.CellInSelectionLeft,
                SpreadsheetCommandType.EnterKeyNavigation,
                SpreadsheetCommandType.ShiftEnterKeyNavigation,
                SpreadsheetCommandType.FirstCellInViewWithinSelection,
                SpreadsheetCommandType.LastCellInViewWithinSelection,
                SpreadsheetCommandType.SelectCellRight,
                SpreadsheetCommandType.SelectCellLeft,
                SpreadsheetCommandType.SelectCellAbove,
                SpreadsheetCommandType.SelectCellBelow,
                SpreadsheetCommandType.SelectCellWithDataLeft,
                SpreadsheetCommandType.SelectCellWithDataRight,
                SpreadsheetCommandType.SelectCellWithDataAbove,
                SpreadsheetCommandType.SelectCellWithDataBelow,
                SpreadsheetCommandType.SelectEdgeCellWithDataLeft,
                SpreadsheetCommandType.SelectEdgeCellWithDataRight,
                SpreadsheetCommandType.SelectEdgeCellWithDataAbove,
                SpreadsheetCommandType.SelectEdgeCellWithDataBelow,
                SpreadsheetCommandType.SelectCellPageBelow,
                SpreadsheetCommandType.SelectCellPageAbove,
                SpreadsheetCommandType.SelectCellPageRight,
                SpreadsheetCommandType.SelectCellPageLeft,
                SpreadsheetCommandType.SelectFirstCellInRow,
                SpreadsheetCommandType.SelectFirstCellInView,
                SpreadsheetCommandType.SelectFirstCellInWorksheet,
                SpreadsheetCommandType.SelectLastCellInView,
                SpreadsheetCommandType.SelectLastUsedCell,
                SpreadsheetCommandType.SelectLastUsedCellInRow,
                SpreadsheetCommandType.SelectCurrentRegion,
                SpreadsheetCommandType.SelectAllCells,
                SpreadsheetCommandType.SelectCurrentArray,
                SpreadsheetCommandType.SelectVisibleCellsOnly,
                SpreadsheetCommandType.CellInNextSelectionRange,
                SpreadsheetCommandType.CellInPreviousSelectionRange,
                SpreadsheetCommandType.SelectActiveCellOnly,
                SpreadsheetCommandType.FirstUnlockedCell,
                SpreadsheetCommandType.LastUnlockedCell,
                SpreadsheetCommandType.SelectColumns,
                SpreadsheetCommandType.SelectRows
                );

            // The AutoFit commands use the Low-only overload. So, unlike the formatting groups
            // below, they list neither IsRenamingWorksheet nor IsInEditMode, only their own row or
            // column format protection flag.
            this.AddDefinitions(
                SpreadsheetStatesLow.IsFormatRowsProtected,
                SpreadsheetStatesLow.HasWorksheet,
                SpreadsheetCommandType.AutoFitRowHeight);
            // Same shape as AutoFitRowHeight, with column format protection in place of row format
            // protection.
            this.AddDefinitions(
                SpreadsheetStatesLow.IsFormatColumnsProtected,
                SpreadsheetStatesLow.HasWorksheet,
                SpreadsheetCommandType.AutoFitColumnWidth);

            // The clipboard commands have All in the Low disallowed slot, but they do list
            // IsRenamingWorksheet as disallowed.
            this.AddDefinitions(
                SpreadsheetStatesLow.All, 
                SpreadsheetStatesHigh.IsRenamingWorksheet, 
                SpreadsheetStatesLow.HasWorksheet, 
                SpreadsheetStatesHigh.All, 
                SpreadsheetCommandType.Cut,
                SpreadsheetCommandType.Copy,
                SpreadsheetCommandType.Paste);

            // The font toggles are disallowed by cell format protection and by renaming. Unlike
            // the alignment group below, they do not list IsInEditMode.
            this.AddDefinitions(
                SpreadsheetStatesLow.IsFormatCellsProtected, 
                SpreadsheetStatesHigh.IsRenamingWorksheet,
                SpreadsheetStatesLow.HasWorksheet, 
                SpreadsheetStatesHigh.All, 
                SpreadsheetCommandType.ToggleBold,
                SpreadsheetCommandType.ToggleItalic,
                SpreadsheetCommandType.ToggleStrikeThrough,
                SpreadsheetCommandType.ToggleDoubleUnderline,
                SpreadsheetCommandType.ToggleUnderline,
                SpreadsheetCommandType.ToggleSubscript,
                SpreadsheetCommandType.ToggleSuperscript,
                SpreadsheetCommandType.DecreaseFontSize, 
                SpreadsheetCommandType.IncreaseFontSize
                );

            // Inserting and deleting cells and toggling formula display list edit mode and
            // renaming as disallowed. No protection flag is listed for this group.
            this.AddDefinitions(
                SpreadsheetStatesLow.IsInEditMode, 
                SpreadsheetStatesHigh.IsRenamingWorksheet,
                SpreadsheetStatesLow.HasWorksheet, 
                SpreadsheetStatesHigh.All, 
                SpreadsheetCommandType.InsertCells,
                SpreadsheetCommandType.DeleteCells,
                SpreadsheetCommandType.ToggleShowFormulasInCells
                );

            // The Format Cells dialog has All in its High disallowed slot, so renaming is not
            // listed against it, unlike the font toggles above.
            this.AddDefinitions(
                SpreadsheetStatesLow.IsFormatCellsProtected, 
                SpreadsheetStatesHigh.All, 
                SpreadsheetStatesLow.HasWorksheet, 
                SpreadsheetStatesHigh.All, 
                SpreadsheetCommandType.ShowFormatCellsDialog);

            // Alignment, wrap and indentation combine edit mode and cell format protection into
            // one Low disallowed mask, and also list renaming.
            this.AddDefinitions(
                SpreadsheetStatesLow.IsInEditMode | SpreadsheetStatesLow.IsFormatCellsProtected, 
                SpreadsheetStatesHigh.IsRenamingWorksheet,
                SpreadsheetStatesLow.HasWorksheet, 
                SpreadsheetStatesHigh.All, 
                SpreadsheetCommandType.AlignHorizontalCenter,
                SpreadsheetCommandType.AlignHorizontalJustify,
                SpreadsheetCommandType.AlignHorizontalLeft,
                SpreadsheetCommandType.AlignHorizontalRight,
                SpreadsheetCommandType.AlignVerticalBottom,
                SpreadsheetCommandType.AlignVerticalMiddle,
                SpreadsheetCommandType.ToggleWrapText,
                SpreadsheetCommandType.AlignVerticalTop,
                SpreadsheetCommandType.DecreaseIndentation,
                SpreadsheetCommandType.IncreaseIndentation);

            // Each structural insert or delete has its own protection flag, so these four cannot
            // share one call. A shared Requirement carries only one mask.
            this.AddDefinitions(
                SpreadsheetStatesLow.IsInEditMode | SpreadsheetStatesLow.IsInsertRowsProtected, 
                SpreadsheetStatesHigh.IsRenamingWorksheet,
                SpreadsheetStatesLow.HasWorksheet, 
                SpreadsheetStatesHigh.All, 
                SpreadsheetCommandType.InsertRows);
            
            this.AddDefinitions(
                SpreadsheetStatesLow.IsInEditMode | SpreadsheetStatesLow.IsInsertColumnsProtected, 
                SpreadsheetStatesHigh.IsRenamingWorksheet,
                SpreadsheetStatesLow.HasWorksheet, 
                SpreadsheetStatesHigh.All, 
                SpreadsheetCommandType.InsertColumns);

            this.AddDefinitions(
                SpreadsheetStatesLow.IsInEditMode | SpreadsheetStatesLow.IsDeleteRowsProtected, 
                SpreadsheetStatesHigh.IsRenamingWorksheet,
                SpreadsheetStatesLow.HasWorksheet, 
                SpreadsheetStatesHigh.All, 
                SpreadsheetCommandType.DeleteRows);

            this.AddDefinitions(
                SpreadsheetStatesLow.IsInEditMode | SpreadsheetStatesLow.IsDeleteColumnsProtected, 
                SpreadsheetStatesHigh.IsRenamingWorksheet,
                SpreadsheetStatesLow.HasWorksheet, 
                SpreadsheetStatesHigh.All, 
                SpreadsheetCommandType.DeleteColumns);

            // Shifting cells down or up lists HasColumnsSelected as disallowed. The next call
            // lists HasRowsSelected against shifting right or left. Both also list edit mode and
            // sheet protection.
            this.AddDefinitions(
                SpreadsheetStatesLow.IsInEditMode | SpreadsheetStatesLow.HasColumnsSelected | SpreadsheetStatesLow.IsWorksheetProtected, 
                SpreadsheetStatesHigh.IsRenamingWorksheet,
                SpreadsheetStatesLow.HasWorksheet, 
                SpreadsheetStatesHigh.All, 
                SpreadsheetCommandType.InsertCellsShiftDown,
                SpreadsheetCommandType.DeleteCellsShiftUp);

            this.AddDefinitions(
                SpreadsheetStatesLow.IsInEditMode | SpreadsheetStatesLow.HasRowsSelected | SpreadsheetStatesLow.IsWorksheetProtected, 
                SpreadsheetStatesHigh.IsRenamingWorksheet,
                SpreadsheetStatesLow.HasWorksheet, 
                SpreadsheetStatesHigh.All, 
                SpreadsheetCommandType.InsertCellsShiftRight,
                SpreadsheetCommandType.DeleteCellsShiftLeft);

            // Zoom, pane, freeze and hyperlink commands list only edit mode (Low) and renaming
            // (High) as disallowed, and require a worksheet.
            this.AddDefinitions(
                SpreadsheetStatesLow.IsInEditMode, 
                SpreadsheetStatesHigh.IsRenamingWorksheet,
                SpreadsheetStatesLow.HasWorksheet, 
                SpreadsheetStatesHigh.All, 
                SpreadsheetCommandType.ZoomIn,
                SpreadsheetCommandType.ZoomOut,
                SpreadsheetCommandType.ZoomTo100,
                SpreadsheetCommandType.ZoomToSelection,
                SpreadsheetCommandType.ToggleSplitPanes,
                SpreadsheetCommandType.ToggleFreezePanes,
                SpreadsheetCommandType.FreezeFirstColumn,
                SpreadsheetCommandType.FreezeFirstRow,
                SpreadsheetCommandType.ClearHyperlinks,
                SpreadsheetCommandType.RemoveHyperlinks);

            // Hiding and unhiding columns checks column format protection; the next call checks
            // row format protection for rows.
            this.AddDefinitions(
                SpreadsheetStatesLow.IsInEditMode | SpreadsheetStatesLow.IsFormatColumnsProtected, 
                SpreadsheetStatesHigh.IsRenamingWorksheet,
                SpreadsheetStatesLow.HasWorksheet, 
                SpreadsheetStatesHigh.All, 
                SpreadsheetCommandType.HideColumns,
                SpreadsheetCommandType.UnhideColumns);

            this.AddDefinitions(
                SpreadsheetStatesLow.IsInEditMode | SpreadsheetStatesLow.IsFormatRowsProtected, 
                SpreadsheetStatesHigh.IsRenamingWorksheet,
                SpreadsheetStatesLow.HasWorksheet, 
                SpreadsheetStatesHigh.All, 
                SpreadsheetCommandType.HideRows,
                SpreadsheetCommandType.UnhideRows);

            // Every merge and unmerge command lists sheet protection as disallowed, together with
            // edit mode and renaming.
            this.AddDefinitions(
                SpreadsheetStatesLow.IsInEditMode | SpreadsheetStatesLow.IsWorksheetProtected, 
                SpreadsheetStatesHigh.IsRenamingWorksheet,
                SpreadsheetStatesLow.HasWorksheet, 
                SpreadsheetStatesHigh.All, 
                SpreadsheetCommandType.MergeCellsAndCenter,
                SpreadsheetCommandType.MergeCellsAcross,
                SpreadsheetCommandType.MergeCells,
                SpreadsheetCommandType.UnmergeCells);

            // Plain cell movement requires only HasWorksheet. The bindings in AddItems give these
            // commands state masks that keep them apart from the scroll, end-mode and selection
            // bindings on the same keys.
            this.AddDefinitions(
                SpreadsheetStatesLow.All, 
                SpreadsheetStatesLow.HasWorksheet, 
                SpreadsheetCommandType.CellAbove,
                SpreadsheetCommandType.CellBelow,
                SpreadsheetCommandType.CellLeft,
                SpreadsheetCommandType.CellRight,
                SpreadsheetCommandType.CellWithDataAbove,
                SpreadsheetCommandType.CellWithDataBelow,
                SpreadsheetCommandType.CellWithDataLeft,
                SpreadsheetCommandType.CellWithDataRight,
                SpreadsheetCommandType.EdgeCellWithDataAbove,
                SpreadsheetCommandType.EdgeCellWithDataBelow,
                SpreadsheetCommandType.EdgeCellWithDataLeft,
                SpreadsheetCommandType.EdgeCellWithDataRight,
                SpreadsheetCommandType.CellPageLeft,
                SpreadsheetCommandType.CellPageRight,
                SpreadsheetCommandType.CellPageAbove,
                SpreadsheetCommandType.CellPageBelow,
                SpreadsheetCommandType.FirstCellInView,
                SpreadsheetCommandType.LastCellInView,
                SpreadsheetCommandType.FirstCellInRow,
                SpreadsheetCommandType.FirstCellInWorksheet
                );

            // Scrolling shares the same minimal rule as plain movement. The scroll-lock state the
            // bindings depend on is carried in the key masks, not here.
            this.AddDefinitions(
                SpreadsheetStatesLow.All, 
                SpreadsheetStatesLow.HasWorksheet, 
                SpreadsheetCommandType.ScrollUp,
                SpreadsheetCommandType.ScrollDown,
                SpreadsheetCommandType.ScrollLeft,
                SpreadsheetCommandType.ScrollRight,
                SpreadsheetCommandType.ScrollPageLeft,
                SpreadsheetCommandType.ScrollPageRight,
                SpreadsheetCommandType.ScrollPageAbove,
                SpreadsheetCommandType.ScrollPageBelow);

            // EnterEndMode and ExitEndMode both bind End in AddItems, and their key masks do not
            // separate them. This pair does: EnterEndMode lists IsInEndMode as disallowed, and
            // ExitEndMode lists it as required.
            this.AddDefinitions(
                SpreadsheetStatesLow.IsInEndMode, 
                SpreadsheetStatesLow.All, 
                SpreadsheetCommandType.EnterEndMode);
            this.AddDefinitions(
                SpreadsheetStatesLow.All, 
                SpreadsheetStatesLow.IsInEndMode, 
                SpreadsheetCommandType.ExitEndMode);

            // AddNewWorksheet has All in its High disallowed slot, while InsertNewWorksheets on
            // the next call lists IsRenamingWorksheet. Both require HasWorkbook and the High flag
            // AddWorksheet rather than HasWorksheet.
            this.AddDefinitions(
                SpreadsheetStatesLow.IsInEditMode | SpreadsheetStatesLow.IsWorkbookProtected, 
                SpreadsheetStatesHigh.All, 
                SpreadsheetStatesLow.HasWorkbook, 
                SpreadsheetStatesHigh.AddWorksheet,
                SpreadsheetCommandType.AddNewWorksheet);

            this.AddDefinitions(
                SpreadsheetStatesLow.IsInEditMode | SpreadsheetStatesLow.IsWorkbookProtected, 
                SpreadsheetStatesHigh.IsRenamingWorksheet, 
                SpreadsheetStatesLow.HasWorkbook, 
                SpreadsheetStatesHigh.AddWorksheet,
                SpreadsheetCommandType.InsertNewWorksheets);

            // Deleting worksheets requires the High flag DeleteWorksheet in place of AddWorksheet.
            // Otherwise it matches InsertNewWorksheets.
            this.AddDefinitions(
                SpreadsheetStatesLow.IsInEditMode | SpreadsheetStatesLow.IsWorkbookProtected, 
                SpreadsheetStatesHigh.IsRenamingWorksheet, 
                SpreadsheetStatesLow.HasWorkbook, 
                SpreadsheetStatesHigh.DeleteWorksheet,
                SpreadsheetCommandType.DeleteWorksheets);

            this.AddDefinitions(
                SpreadsheetStatesLow.IsInEditMode | SpreadsheetStatesLow.IsWorkbookProtected, 
                SpreadsheetStatesHigh.IsRenamingWorksheet, 
                SpreadsheetStatesLow.HasWorkbook, 
                SpreadsheetStatesHigh.All, 
                SpreadsheetCommandType.RenameWorksheet);

            // Moving between worksheets requires only a worksheet, with nothing Low listed as
            // disallowed.
            this.AddDefinitions(
                SpreadsheetStatesLow.All, 
                SpreadsheetStatesLow.HasWorksheet, 
                SpreadsheetCommandType.ActivateNextWorksheet,
                SpreadsheetCommandType.ActivatePreviousWorksheet,
                SpreadsheetCommandType.ActivateAndSelectNextWorksheet,
                SpreadsheetCommandType.ActivateAndSelectPreviousWorksheet,
                SpreadsheetCommandType.SelectAllWorksheets);

            // UnselectWorksheets requires HasMultipleSelectedWorksheets and has All as its
            // disallowed filler.
            this.AddDefinitions(
                SpreadsheetStatesLow.All, 
                SpreadsheetStatesLow.HasMultipleSelectedWorksheets, 
                SpreadsheetCommandType.UnselectWorksheets);

            // Hyperlink and validation-circle commands list multiple selected worksheets as
            // disallowed, along with edit mode and renaming.
            this.AddDefinitions(
                SpreadsheetStatesLow.IsInEditMode | SpreadsheetStatesLow.HasMultipleSelectedWorksheets, 
                SpreadsheetStatesHigh.IsRenamingWorksheet,
                SpreadsheetStatesLow.HasWorksheet, 
                SpreadsheetStatesHigh.All, 
                SpreadsheetCommandType.OpenHyperlink,
                SpreadsheetCommandType.CircleInvalidData,
                SpreadsheetCommandType.ClearValidationCircles);

            // Required flags joined with | must both be present. These commands require
            // HasWorksheet together with IsPreviousWorksheetTabOutOfView; the next call pairs
            // HasWorksheet with IsNextWorksheetTabOutOfView instead.
            this.AddDefinitions(
                SpreadsheetStatesLow.All, 
                SpreadsheetStatesLow.HasWorksheet | SpreadsheetStatesLow.IsPreviousWorksheetTabOutOfView, 
                SpreadsheetCommandType.ScrollPreviousWorksheet,
                SpreadsheetCommandType.ScrollToFirstWorksheet,
                SpreadsheetCommandType.ActivatePreviousOutOfViewWorksheet);

            this.AddDefinitions(
                SpreadsheetStatesLow.All, 
                SpreadsheetStatesLow.HasWorksheet | SpreadsheetStatesLow.IsNextWorksheetTabOutOfView, 
                SpreadsheetCommandType.ScrollNextWorksheet,
                SpreadsheetCommandType.ScrollToLastWorksheet,
                SpreadsheetCommandType.ActivateNextOutOfViewWorksheet);

            // These list IsInEditMode as disallowed, while ToggleCellEditMode in the next call
            // lists it as required. EnterEditMode and ToggleCellEditMode both bind F2 in AddItems
            // with no key masks, so these opposite rules are the only difference between them.
            this.AddDefinitions(
                SpreadsheetStatesLow.IsInEditMode, 
                SpreadsheetStatesHigh.IsRenamingWorksheet, 
                SpreadsheetStatesLow.HasWorksheet, 
                SpreadsheetStatesHigh.All, 
                SpreadsheetCommandType.ShowCellDropDown,
                SpreadsheetCommandType.EnterEditMode,
                SpreadsheetCommandType.EnterEditModeAndClearValue,
                SpreadsheetCommandType.ClearContents);

            // Everything that acts on an active edit requires IsInEditMode and has All as its
            // disallowed filler.
            this.AddDefinitions(
                SpreadsheetStatesLow.All, 
                SpreadsheetStatesLow.IsInEditMode, 
                SpreadsheetCommandType.ToggleCellEditMode,
                SpreadsheetCommandType.ExitEditModeAndDiscardChanges,
                SpreadsheetCommandType.ExitEditModeAndUpdateActiveCell,
                SpreadsheetCommandType.ExitEditModeAndUpdateSelectedCells,
                SpreadsheetCommandType.ExitEditModeAndCreateArrayFormula
                );

            // selection mode toggles
            this.AddDefinitions(
                SpreadsheetStatesLow.IsInNormalSelectionMode, 
                SpreadsheetStatesLow.All, 
                SpreadsheetCommandType.SwitchToNormalSelectionMode);

            // Like the normal-mode switch just above, each mode switch lists the mode it enters as
            // disallowed and has All as its required filler.
            this.AddDefinitions(
                SpreadsheetStatesLow.IsInExtendedSelectionMode, 
                SpreadsheetStatesLow.All, 
                SpreadsheetCommandType.SwitchToExtendSelectionMode);

            this.AddDefinitions(
                SpreadsheetStatesLow.IsInAddToSelectionMode, 
                SpreadsheetStatesLow.All, 
                SpreadsheetCommandType.SwitchToAddToSelectionMode);

            // Undo requires CanUndo, and Redo in the next call requires CanRedo. Both list
            // renaming as disallowed and have All as their Low disallowed filler.
            this.AddDefinitions(
                SpreadsheetStatesLow.All, 
                SpreadsheetStatesHigh.IsRenamingWorksheet, 
                SpreadsheetStatesLow.CanUndo, 
                SpreadsheetStatesHigh.All, 
                SpreadsheetCommandType.Undo);

            this.AddDefinitions(
                SpreadsheetStatesLow.All, 
                SpreadsheetStatesHigh.IsRenamingWorksheet, 
                SpreadsheetStatesLow.CanRedo, 
                SpreadsheetStatesHigh.All, 
                SpreadsheetCommandType.Redo);

            // This is the High-only overload, so the Low halves of both masks become
            // SpreadsheetStatesLow.All. The only rule left is that IsRenamingWorksheet is present.
            this.AddDefinitions(
                SpreadsheetStatesHigh.All, 
                SpreadsheetStatesHigh.IsRenamingWorksheet, 
                SpreadsheetCommandType.CancelRenameWorksheet,
                SpreadsheetCommandType.CommitRenameWorksheet);

            // Table row commands have All as their Low required value, so HasWorksheet is not
            // required. HasTable (High) is the only required flag, and MixedTableCellSelection is
            // listed as disallowed.
            this.AddDefinitions(
                SpreadsheetStatesLow.IsInEditMode | SpreadsheetStatesLow.HasMultipleSelectedWorksheets | SpreadsheetStatesLow.IsWorksheetProtected, 
                SpreadsheetStatesHigh.MixedTableCellSelection, 
                SpreadsheetStatesLow.All, 
                SpreadsheetStatesHigh.HasTable, 
                SpreadsheetCommandType.InsertTableRows,
                SpreadsheetCommandType.AddTableRow,
                SpreadsheetCommandType.DeleteTableRows,
                SpreadsheetCommandType.ConvertTableToRange
                );

            // The column variants also list HasMultipleSelectionRanges as disallowed, which the
            // row variants above do not.
            this.AddDefinitions(
                SpreadsheetStatesLow.IsInEditMode | SpreadsheetStatesLow.HasMultipleSelectedWorksheets | SpreadsheetStatesLow.IsWorksheetProtected, 
                SpreadsheetStatesHigh.MixedTableCellSelection | SpreadsheetStatesHigh.HasMultipleSelectionRanges, 
                SpreadsheetStatesLow.All, 
                SpreadsheetStatesHigh.HasTable, 
                SpreadsheetCommandType.InsertTableColumns,
                SpreadsheetCommandType.AddTableColumn,
                SpreadsheetCommandType.DeleteTableColumns);

            // Selecting table parts lists neither sheet protection nor any High flag as
            // disallowed. It requires HasTable.
            this.AddDefinitions(
                SpreadsheetStatesLow.IsInEditMode | SpreadsheetStatesLow.HasMultipleSelectedWorksheets, 
                SpreadsheetStatesHigh.All,
                SpreadsheetStatesLow.All, 
                SpreadsheetStatesHigh.HasTable, 
                SpreadsheetCommandType.SelectTableColumnData,
                SpreadsheetCommandType.SelectEntireTableColumn,
                SpreadsheetCommandType.SelectTableRow);

            // The total-row toggle keeps the selection group's rules and adds IsWorksheetProtected
            // to the disallowed mask.
            this.AddDefinitions(
                SpreadsheetStatesLow.IsInEditMode | SpreadsheetStatesLow.HasMultipleSelectedWorksheets | SpreadsheetStatesLow.IsWorksheetProtected, 
                SpreadsheetStatesHigh.All,
                SpreadsheetStatesLow.All, 
                SpreadsheetStatesHigh.HasTable, 
                SpreadsheetCommandType.ToggleTableTotalRow);

            // Sorting lists IsSortProtected as disallowed. The cell-color, icon and font-color
            // sorts in the next call also list MixedTableCellSelection.
            this.AddDefinitions(
                SpreadsheetStatesLow.IsInEditMode | SpreadsheetStatesLow.HasMultipleSelectedWorksheets, 
                SpreadsheetStatesHigh.IsSortProtected, 
                SpreadsheetStatesLow.All, 
                SpreadsheetStatesHigh.All,
                SpreadsheetCommandType.SortAscending,
                SpreadsheetCommandType.SortDescending,
                SpreadsheetCommandType.ShowCustomSortDialog
                );

            this.AddDefinitions(
                SpreadsheetStatesLow.IsInEditMode | SpreadsheetStatesLow.HasMultipleSelectedWorksheets, 
                SpreadsheetStatesHigh.MixedTableCellSelection | SpreadsheetStatesHigh.IsSortProtected, 
                SpreadsheetStatesLow.All, 
                SpreadsheetStatesHigh.All,
                SpreadsheetCommandType.SortByCellColor,
                SpreadsheetCommandType.SortByCellIcon,
                SpreadsheetCommandType.SortByCellFontColor);

            // ToggleFilter has All as its required Low value. The filter commands in the next call
            // require HasWorksheet and do not list MixedTableCellSelection.
            this.AddDefinitions(
                SpreadsheetStatesLow.IsInEditMode | SpreadsheetStatesLow.HasMultipleSelectedWorksheets, 
                SpreadsheetStatesHigh.MixedTableCellSelection | SpreadsheetStatesHigh.IsFilterProtected, 
                SpreadsheetStatesLow.All, 
                SpreadsheetStatesHigh.All, 
                SpreadsheetCommandType.ToggleFilter);

            this.AddDefinitions(
                SpreadsheetStatesLow.IsInEditMode | SpreadsheetStatesLow.HasMultipleSelectedWorksheets, 
                SpreadsheetStatesHigh.IsFilterProtected, 
                SpreadsheetStatesLow.HasWorksheet, 
                SpreadsheetStatesHigh.All,
                SpreadsheetCommandType.ClearAllFilterAndSort,
                SpreadsheetCommandType.ClearFilter,
                SpreadsheetCommandType.ReapplyFilterAndSort,
                SpreadsheetCommandType.FilterByCellColor,
                SpreadsheetCommandType.FilterByCellFontColor,
                SpreadsheetCommandType.FilterByCellIcon,
                SpreadsheetCommandType.FilterByCellValue
                );
        }

        #endregion // InitializeRequirements

        #region Helper Methods

        #region AddDefinitions

        /// <summary>
        /// Low-only overload: fills both masks' High halves with SpreadsheetStatesHigh.All and
        /// forwards to the four-flag form.
        /// </summary>
        private void AddDefinitions(
            SpreadsheetStatesLow disallowed,
            SpreadsheetStatesLow required,
            params SpreadsheetCommandType[] commands )
        {
            this.AddDefinitions( disallowed, SpreadsheetStatesHigh.All, required, SpreadsheetStatesHigh.All, commands );
        }

        /// <summary>
        /// High-only overload: fills both Low halves with SpreadsheetStatesLow.All. There is no
        /// overload that mixes a Low disallowed value with a High required one, so such rules must
        /// be written in the four-flag form.
        /// </summary>
        private void AddDefinitions(
            SpreadsheetStatesHigh disallowed,
            SpreadsheetStatesHigh required,
            params SpreadsheetCommandType[] commands )
        {
            this.AddDefinitions( SpreadsheetStatesLow.All, disallowed, SpreadsheetStatesLow.All, required, commands );
        }

        /// <summary>
        /// Packs the flags into two LongValue masks by casting each enum to int. Low flags go into
        /// Low and High flags into High, so one mask can hold both kinds of state.
        /// </summary>
        private void AddDefinitions(
            SpreadsheetStatesLow disallowedLow,
            SpreadsheetStatesHigh disallowedHigh,
            SpreadsheetStatesLow requiredLow,
            SpreadsheetStatesHigh requiredHigh,
            params SpreadsheetCommandType[] commands )
        {
            // Built with the object initializer, whereas AddItems uses the two-argument
            // constructor with literal numbers.
            LongValue disallowed = new LongValue { Low = (int)disallowedLow, High = (int)disallowedHigh };
            LongValue required = new LongValue { Low = (int)requiredLow, High = (int)requiredHigh };

            this.AddDefinitions( disallowed, required, commands );
        }

        /// <summary>
        /// Builds one Requirement from the two masks and assigns it to every listed command. The
        /// indexer overwrites instead of throwing when a command is listed again, and an empty
        /// commands array stores nothing.
        /// </summary>
        private void AddDefinitions(
            LongValue disallowed,
            LongValue required,
            params SpreadsheetCommandType[] commands )
        {
            // Requirement takes the disallowed mask first and the required mask second, the same
            // order as this method's parameters.
            Requirement req = new Requirement( disallowed, required );

            foreach ( SpreadsheetCommandType cmd in commands )
                _requirements[(int)cmd] = req;
        }

        #endregion // AddDefinitions

        #region AddItems

        /// <summary>
        /// Appends every key binding. The local masks below are reused across bindings, and most
        /// are built by chaining OrLow or OrHigh onto an earlier mask, so each carries its
        /// predecessor's bits plus the ones named in the call. Bindings that share a key and
        /// modifiers differ in these masks: usually a binding requires the bit of its own mode and
        /// lists the bits of the other modes on that key as disallowed.
        /// </summary>
        private void AddItems()
        {
            #region Common
            // none is Zero. It is passed wherever a binding adds no mask of its own.
            LongValue none = Zero;
            LongValue singleCell = new LongValue( 0, 8 );
            LongValue renaming = new LongValue( 0, 1 );
            LongValue canSwitchMode = new LongValue( 2, 0 );
            LongValue scrollLock = new LongValue( 16, 0 );
            LongValue endMode = new LongValue( 32, 0 );
            // extendedEndMode holds endMode's 32 plus extendedSelectionMode's 128 in the first
            // half, 160 in all. The end-mode selection bindings at the bottom of this method
            // require it.
            LongValue extendedEndMode = endMode.OrLow( 128 );
            LongValue frozen = new LongValue( 8, 0 );
            LongValue unlockedNavigation = new LongValue( 4194304, 0 );
            LongValue addToSelectionMode = new LongValue( 256, 0 );
            LongValue enterNavigation = new LongValue( 4096, 0 );
            LongValue extendedSelectionMode = new LongValue( 128, 0 );
            // extendedFrozen is 128 plus frozen's 8, 136 in the first half. It is required by the
            // scrollable-cell selection bindings that act without Shift.
            LongValue extendedFrozen = extendedSelectionMode.OrLow( 8 );
            // A literal: 144 is scrollLock's 16 plus extendedSelectionMode's 128.
            LongValue scrollLockExtended = new LongValue( 144, 0 );
            // The same 144 with High bit 1 added, the bit that renaming also carries.
            LongValue exitEndModeBlocked = scrollLockExtended.OrHigh( 1 );
            // editing holds 512 in the first half and the same High 1 as renaming.
            LongValue editing = new LongValue( 512, 1 );
            // A literal joining endMode's 32 with renaming's High 1.
            LongValue endModeRenaming = new LongValue( 32, 1 );
            // This chain builds 1073741824 + 32 = 1073741856 (blockedScroll), then adds 16 for
            // 1073741872 (blockedSelectCell), then adds 8 for 1073741880
            // (blockedSelectFirstInRow). High stays 1 throughout.
            LongValue blockedScroll = endModeRenaming.OrLow( 1073741824 );
            LongValue blockedSelectCell = blockedScroll.OrLow( 16 );
            LongValue blockedSelectFirstInRow = blockedSelectCell.OrLow( 8 );
            // blocked is 1073741824 in the first half plus High 1. Most of the masks whose names
            // start with blocked begin from this value.
            LongValue blocked = new LongValue( 1073741824, 1 );
            // Adding frozen's 8 gives 1073741832. blockedExtended adds 128 for 1073741952, and
            // blockedExtendedFrozen adds both for 1073741960.
            LongValue blockedFrozen = blocked.OrLow( 8 );
            LongValue blockedExtended = blocked.OrLow( 128 );
            LongValue blockedExtendedFrozen = blockedExtended.OrLow( 8 );
            // A literal equal to blocked with scrollLock's 16 added: 1073741824 + 16 = 1073741840,
            // with High still 1.
            LongValue blockedScrollLock = new LongValue( 1073741840, 1 );
            // blockedNavigation adds 128 for 1073741968. blockedEnterEndMode adds 4194560, which
            // is unlockedNavigation's 4194304 plus addToSelectionMode's 256, for 1077936528.
            LongValue blockedNavigation = blockedScrollLock.OrLow( 128 );
            LongValue blockedEnterEndMode = blockedNavigation.OrLow( 4194560 );
            // blockedCellMove adds endMode's 32 for 1073742000. blockedScrollableRow adds 4194304
            // for 1077936304, and blockedFirstCellInRow adds 8 for 1077936312.
            LongValue blockedCellMove = blockedNavigation.OrLow( 32 );
            LongValue blockedScrollableRow = blockedCellMove.OrLow( 4194304 );
            LongValue blockedFirstCellInRow = blockedScrollableRow.OrLow( 8 );
            // The Tab masks: blockedTableTab is (4194304, High 1). blockedSelectionTab adds High 8
            // for High 9, and blockedSingleCellTab adds High 256 for High 257.
            LongValue blockedTableTab = renaming.OrLow( 4194304 );
            LongValue blockedSelectionTab = blockedTableTab.OrHigh( 8 );
            LongValue blockedSingleCellTab = blockedTableTab.OrHigh( 256 );
            // tableCell is singleCell's High 8 plus High 256, 264 in all. It is the only required
            // mask here with both of those bits.
            LongValue tableCell = singleCell.OrHigh( 256 );
            #endregion // Common

            // Shift+F8 and F8 each have two bindings. The required canSwitchMode,
            // addToSelectionMode or extendedSelectionMode bit is the only difference between the
            // two bindings on each key.
            this.AddItem( SpreadsheetCommandType.SwitchToAddToSelectionMode, Keys.F8, Keys.Shift, canSwitchMode, none, false );
            this.AddItem( SpreadsheetCommandType.SwitchToNormalSelectionMode, Keys.F8, Keys.Shift, addToSelectionMode, none, false );
            this.AddItem( SpreadsheetCommandType.SwitchToExtendSelectionMode, Keys.F8, Keys.None, canSwitchMode, none, false );
            this.AddItem( SpreadsheetCommandType.SwitchToNormalSelectionMode, Keys.F8, Keys.None, extendedSelectionMode, none, false );

            // Escape also binds ExitEditModeAndDiscardChanges and CancelRenameWorksheet further
            // down with no masks. This binding lists editing (512 plus High 1) as disallowed.
            this.AddItem( SpreadsheetCommandType.SwitchToNormalSelectionMode, Keys.Escape, Keys.None, none, editing, false );
            // While the addToSelectionMode bit is set, Shift with an arrow, Page Up or Down, Home
            // or End is bound back to normal selection mode. Each of these bindings lists blocked
            // as disallowed.
            this.AddItem( SpreadsheetCommandType.SwitchToNormalSelectionMode, Keys.Up, Keys.Shift, addToSelectionMode, blocked, false );
            this.AddItem( SpreadsheetCommandType.SwitchToNormalSelectionMode, Keys.Down, Keys.Shift, addToSelectionMode, blocked, false );
            this.AddItem( SpreadsheetCommandType.SwitchToNormalSelectionMode, Keys.Left, Keys.Shift, addToSelectionMode, blocked, false );
            this.AddItem( SpreadsheetCommandType.SwitchToNormalSelectionMode, Keys.Right, Keys.Shift, addToSelectionMode, blocked, false );
            this.AddItem( SpreadsheetCommandType.SwitchToNormalSelectionMode, Keys.Prior, Keys.Shift, addToSelectionMode, blocked, false );
            this.AddItem( SpreadsheetCommandType.SwitchToNormalSelectionMode, Keys.Next, Keys.Shift, addToSelectionMode, blocked, false );
            this.AddItem( SpreadsheetCommandType.SwitchToNormalSelectionMode, Keys.Home, Keys.Shift, addToSelectionMode, blocked, false );
            this.AddItem( SpreadsheetCommandType.SwitchToNormalSelectionMode, Keys.End, Keys.Shift, addToSelectionMode, blocked, false );

            #region EndMode

            // blockedEnterEndMode's first half is 1077936528 and exitEndModeBlocked's is 144.
            // Neither contains endMode's 32, so these two End bindings are told apart only by the
            // IsInEndMode rules in the requirement table.
            this.AddItem(SpreadsheetCommandType.EnterEndMode, Keys.End, Keys.None, none, blockedEnterEndMode, false);
            this.AddItem(SpreadsheetCommandType.ExitEndMode, Keys.End, Keys.None, none, exitEndModeBlocked, false);

            // With Shift held, both end-mode commands use blockedScrollLock, so again only the
            // requirement table separates them.
            this.AddItem(SpreadsheetCommandType.EnterEndMode, Keys.End, Keys.Shift, none, blockedScrollLock, false);
            this.AddItem(SpreadsheetCommandType.ExitEndMode, Keys.End, Keys.Shift, none, blockedScrollLock, false);

            #endregion // EndMode

            // Table cell dropdown
            this.AddItem( SpreadsheetCommandType.ShowCellDropDown, Keys.Down, Keys.Alt );

            // Three-argument bindings pass Zero for both masks. What constrains them is the key,
            // the modifiers, the int.MinValue bit AddItem adds, and the command's requirement
            // entry.
            this.AddItem( SpreadsheetCommandType.EnterEditMode, Keys.F2, Keys.None);

            // Keys.Back is Backspace. This binding starts editing and clears the value;
            // Shift+Backspace below is bound to a different command.
            this.AddItem( SpreadsheetCommandType.EnterEditModeAndClearValue, Keys.Back, Keys.None);

            // Shares Escape with the selection-mode binding above and the rename cancel below. Its
            // requirement needs IsInEditMode.
            this.AddItem( SpreadsheetCommandType.ExitEditModeAndDiscardChanges, Keys.Escape, Keys.None);
            // With only Control required, AddItem passes Shift|Alt as the sixth KeyMapping
            // argument. The next binding requires Shift|Control and passes only Alt, so the two
            // Enter bindings carry different modifier sets.
            this.AddItem( SpreadsheetCommandType.ExitEditModeAndUpdateSelectedCells, Keys.Enter, Keys.Control);
            this.AddItem( SpreadsheetCommandType.ExitEditModeAndCreateArrayFormula, Keys.Enter, Keys.Shift | Keys.Control);
            // Lists enterNavigation's 4096 as disallowed. EnterKeyNavigation further down requires
            // that same 4096, so the two Enter bindings do not share that bit.
            this.AddItem( SpreadsheetCommandType.ExitEditModeAndUpdateActiveCell, Keys.Enter, Keys.None, none, enterNavigation, false );

            this.AddItem(SpreadsheetCommandType.ToggleCellEditMode, Keys.F2, Keys.None);

            // Each modifier combination for Enter and Tab is a separate binding, because every
            // binding carries exactly one required modifier set.
            this.AddItem(SpreadsheetCommandType.CancelRenameWorksheet, Keys.Escape, Keys.None);
            this.AddItem(SpreadsheetCommandType.CommitRenameWorksheet, Keys.Enter, Keys.None);
            this.AddItem(SpreadsheetCommandType.CommitRenameWorksheet, Keys.Enter, Keys.Shift);
            this.AddItem(SpreadsheetCommandType.CommitRenameWorksheet, Keys.Enter, Keys.Control);
            this.AddItem(SpreadsheetCommandType.CommitRenameWorksheet, Keys.Tab, Keys.None);
            this.AddItem(SpreadsheetCommandType.CommitRenameWorksheet, Keys.Tab, Keys.Shift);
            this.AddItem(SpreadsheetCommandType.CommitRenameWorksheet, Keys.Tab, Keys.Control);

            this.AddItem(SpreadsheetCommandType.ClearContents, Keys.Delete, Keys.None);

            // Ctrl+Shift+L toggles the filter. Its requirement lists filter protection and mixed
            // table selection as disallowed.
            this.AddItem( SpreadsheetCommandType.ToggleFilter, Keys.L, Keys.Shift | Keys.Control);

            // Both the main-keyboard plus (with Shift and Control) and the keypad Add key (with
            // Control) insert cells. The minus keys below mirror this for deletion.
            this.AddItem( SpreadsheetCommandType.InsertCells, Keys.Oemplus, Keys.Shift | Keys.Control);
            this.AddItem( SpreadsheetCommandType.InsertCells, Keys.Add, Keys.Control);
            this.AddItem( SpreadsheetCommandType.DeleteCells, Keys.OemMinus, Keys.Control);
            this.AddItem( SpreadsheetCommandType.DeleteCells, Keys.Subtract, Keys.Control);
            // blockedCellMove's first half, 1073742000, contains scrollLock's 16, endMode's 32 and
            // extendedSelectionMode's 128. Those are the bits that the Scroll, EdgeCellWithData
            // and SelectCell bindings on the same plain arrows require.
            this.AddItem(SpreadsheetCommandType.CellLeft, Keys.Left, Keys.None, none, blockedCellMove, false);
            this.AddItem(SpreadsheetCommandType.CellRight, Keys.Right, Keys.None, none, blockedCellMove, false);
            this.AddItem(SpreadsheetCommandType.CellAbove, Keys.Up, Keys.None, none, blockedCellMove, false);
            this.AddItem(SpreadsheetCommandType.CellBelow, Keys.Down, Keys.None, none, blockedCellMove, false);
            // Shift+arrow extends the selection. blockedSelectCell (1073741872) holds 16 and 32
            // but not 128.
            this.AddItem(SpreadsheetCommandType.SelectCellLeft, Keys.Left, Keys.Shift, none, blockedSelectCell, false);
            this.AddItem(SpreadsheetCommandType.SelectCellRight, Keys.Right, Keys.Shift, none, blockedSelectCell, false);
            this.AddItem(SpreadsheetCommandType.SelectCellAbove, Keys.Up, Keys.Shift, none, blockedSelectCell, false);
            this.AddItem(SpreadsheetCommandType.SelectCellBelow, Keys.Down, Keys.Shift, none, blockedSelectCell, false);
            // In extended selection mode a plain arrow is bound to the same selecting commands as
            // Shift+arrow.
            this.AddItem(SpreadsheetCommandType.SelectCellLeft, Keys.Left, Keys.None, extendedSelectionMode, blockedSelectCell, false);
            this.AddItem(SpreadsheetCommandType.SelectCellRight, Keys.Right, Keys.None, extendedSelectionMode, blockedSelectCell, false);
            this.AddItem(SpreadsheetCommandType.SelectCellAbove, Keys.Up, Keys.None, extendedSelectionMode, blockedSelectCell, false);
            this.AddItem(SpreadsheetCommandType.SelectCellBelow, Keys.Down, Keys.None, extendedSelectionMode, blockedSelectCell, false);
            // Ctrl+arrow lists blockedNavigation (16 and 128) as disallowed. The scroll-lock
            // Ctrl+arrow bindings further down require 16, and the extended-mode ones just below
            // require 128.
            this.AddItem( SpreadsheetCommandType.EdgeCellWithDataLeft, Keys.Left, Keys.Control, none, blockedNavigation, false );
            this.AddItem( SpreadsheetCommandType.EdgeCellWithDataRight, Keys.Right, Keys.Control, none, blockedNavigation, false );
            this.AddItem( SpreadsheetCommandType.EdgeCellWithDataAbove, Keys.Up, Keys.Control, none, blockedNavigation, false );
            this.AddItem( SpreadsheetCommandType.EdgeCellWithDataBelow, Keys.Down, Keys.Control, none, blockedNavigation, false );
            // Ctrl+Shift+arrow selects to the edge with only blocked disallowed. In extended mode,
            // Ctrl+arrow without Shift is bound to the same commands.
            this.AddItem(SpreadsheetCommandType.SelectEdgeCellWithDataLeft, Keys.Left, Keys.Shift | Keys.Control, none, blocked, false);
            this.AddItem(SpreadsheetCommandType.SelectEdgeCellWithDataRight, Keys.Right, Keys.Shift | Keys.Control, none, blocked, false);
            this.AddItem(SpreadsheetCommandType.SelectEdgeCellWithDataAbove, Keys.Up, Keys.Shift | Keys.Control, none, blocked, false);
            this.AddItem(SpreadsheetCommandType.SelectEdgeCellWithDataBelow, Keys.Down, Keys.Shift | Keys.Control, none, blocked, false);
            this.AddItem(SpreadsheetCommandType.SelectEdgeCellWithDataLeft, Keys.Left, Keys.Control, extendedSelectionMode, blockedScrollLock, false);
            this.AddItem(SpreadsheetCommandType.SelectEdgeCellWithDataRight, Keys.Right, Keys.Control, extendedSelectionMode, blockedScrollLock, false);
            this.AddItem(SpreadsheetCommandType.SelectEdgeCellWithDataAbove, Keys.Up, Keys.Control, extendedSelectionMode, blockedScrollLock, false);
            this.AddItem(SpreadsheetCommandType.SelectEdgeCellWithDataBelow, Keys.Down, Keys.Control, extendedSelectionMode, blockedScrollLock, false);
            // The three plain Tab bindings for cell movement are split by High bits 8 and 256.
            // Without 8, only this binding fits. With 8 but not 256, the singleCell binding fits.
            // With both, the tableCell binding fits. All three disallow 4194304, which the
            // unlocked-navigation Tab bindings require.
            this.AddItem( SpreadsheetCommandType.CellInSelectionRight, Keys.Tab, Keys.None, none, blockedSelectionTab, false );
            this.AddItem( SpreadsheetCommandType.CellInSelectionLeft, Keys.Tab, Keys.Shift, none, blockedSelectionTab, false );
            // blockedSingleCellTab adds High 256, so this binding and the table binding cannot
            // both fit the same state.
            this.AddItem( SpreadsheetCommandType.CellInSelectionRight, Keys.Tab, Keys.None, singleCell, blockedSingleCellTab, false );
            this.AddItem( SpreadsheetCommandType.CellInSelectionLeft, Keys.Tab, Keys.Shift, singleCell, blockedSingleCellTab, false );

            // Table Tab requires 264 and disallows only High 1 and 4194304.
            this.AddItem( SpreadsheetCommandType.CellInTableRight, Keys.Tab, Keys.None, tableCell, blockedTableTab, false );
            this.AddItem( SpreadsheetCommandType.CellInTableLeft, Keys.Tab, Keys.Shift, tableCell, blockedTableTab, false );
            // Ctrl+Alt+Right and Ctrl+Alt+Left move between selection ranges, with blocked as the
            // disallowed mask.
            this.AddItem( SpreadsheetCommandType.CellInNextSelectionRange, Keys.Right, Keys.Control | Keys.Alt, none, blocked, false );
            this.AddItem( SpreadsheetCommandType.CellInPreviousSelectionRange, Keys.Left, Keys.Control | Keys.Alt, none, blocked, false );

            // exitEndMode is true, so AddItem also appends an ExitEndMode binding for
            // Shift+Backspace with the same masks.
            this.AddItem(SpreadsheetCommandType.SelectActiveCellOnly, Keys.Back, Keys.Shift, none, editing, true );
            // Alt+semicolon and Ctrl+question-mark both list editing as disallowed, so neither
            // binding fits while the 512 bit or renaming's High 1 is set.
            this.AddItem(SpreadsheetCommandType.SelectVisibleCellsOnly, Keys.OemSemicolon, Keys.Alt, none, editing, false);

            this.AddItem(SpreadsheetCommandType.SelectCurrentArray, Keys.OemQuestion, Keys.Control, none, editing, false);
            // Ctrl+tilde uses the three-argument form, so its only state rules come from the
            // requirement table.
            this.AddItem(SpreadsheetCommandType.ToggleShowFormulasInCells, Keys.Oemtilde, Keys.Control);
            // Ctrl+Space selects columns and Shift+Space selects rows. Ctrl+Shift+Space is bound
            // to SelectCurrentRegion further down.
            this.AddItem(SpreadsheetCommandType.SelectColumns, Keys.Space, Keys.Control, none, blocked, false);
            this.AddItem(SpreadsheetCommandType.SelectRows, Keys.Space, Keys.Shift, none, blocked, false);

            // Written with explicit none masks and false; the result is the same as the
            // three-argument form.
            this.AddItem( SpreadsheetCommandType.Undo, Keys.Z, Keys.Control, none, none, false );
            this.AddItem( SpreadsheetCommandType.Redo, Keys.Y, Keys.Control, none, none, false );

            // The digit keys with Control are extra shortcuts for the format dialog and font
            // toggles. Bold, italic and underline each get a second binding on a letter key.
            this.AddItem(SpreadsheetCommandType.ShowFormatCellsDialog, Keys.D1, Keys.Control);
            this.AddItem(SpreadsheetCommandType.ToggleBold, Keys.D2, Keys.Control);
            this.AddItem(SpreadsheetCommandType.ToggleBold, Keys.B, Keys.Control);
            this.AddItem(SpreadsheetCommandType.ToggleItalic, Keys.D3, Keys.Control);
            this.AddItem(SpreadsheetCommandType.ToggleItalic, Keys.I, Keys.Control);
            this.AddItem(SpreadsheetCommandType.ToggleUnderline, Keys.D4, Keys.Control);
            this.AddItem(SpreadsheetCommandType.ToggleUnderline, Keys.U, Keys.Control);
            this.AddItem(SpreadsheetCommandType.ToggleStrikeThrough, Keys.D5, Keys.Control);

            // Each clipboard command has two bindings: the Control-letter keys and the
            // Shift/Control Insert and Delete keys.
            this.AddItem(SpreadsheetCommandType.Cut, Keys.X, Keys.Control);
            this.AddItem(SpreadsheetCommandType.Copy, Keys.C, Keys.Control);
            this.AddItem(SpreadsheetCommandType.Paste, Keys.V, Keys.Control);
            this.AddItem(SpreadsheetCommandType.Cut, Keys.Delete, Keys.Shift);
            this.AddItem(SpreadsheetCommandType.Copy, Keys.Insert, Keys.Control);
            this.AddItem(SpreadsheetCommandType.Paste, Keys.Insert, Keys.Shift);

            #region Navigation/Selecting

            // Keys.Next is Page Down and Keys.Prior is Page Up. With Control they change the
            // active worksheet, and adding Shift also selects it.
            this.AddItem(SpreadsheetCommandType.ActivateNextWorksheet, Keys.Next, Keys.Control);
            this.AddItem(SpreadsheetCommandType.ActivatePreviousWorksheet, Keys.Prior, Keys.Control);
            this.AddItem(SpreadsheetCommandType.ActivateAndSelectNextWorksheet, Keys.Next, Keys.Shift | Keys.Control);
            this.AddItem(SpreadsheetCommandType.ActivateAndSelectPreviousWorksheet, Keys.Prior, Keys.Shift | Keys.Control);
            
            // InsertNewWorksheets has two bindings, Shift+F11 and Shift+Alt+F1.
            this.AddItem(SpreadsheetCommandType.InsertNewWorksheets, Keys.F11, Keys.Shift);
            this.AddItem(SpreadsheetCommandType.InsertNewWorksheets, Keys.F1, Keys.Shift | Keys.Alt);

            // Control with 0 or 9 hides columns or rows. Adding Shift unhides them.
            this.AddItem(SpreadsheetCommandType.HideColumns, Keys.D0, Keys.Control);
            this.AddItem(SpreadsheetCommandType.UnhideColumns, Keys.D0, Keys.Shift | Keys.Control);
            this.AddItem(SpreadsheetCommandType.HideRows, Keys.D9, Keys.Control);
            this.AddItem(SpreadsheetCommandType.UnhideRows, Keys.D9, Keys.Shift | Keys.Control);

            // Requires enterNavigation's 4096 and lists endModeRenaming (32 plus High 1) as
            // disallowed. The end-mode Enter binding further down requires that same 32.
            this.AddItem(SpreadsheetCommandType.EnterKeyNavigation, Keys.Enter, Keys.None, enterNavigation, endModeRenaming, false);
            this.AddItem(SpreadsheetCommandType.ShiftEnterKeyNavigation, Keys.Enter, Keys.Shift, enterNavigation, endModeRenaming, false);

            // Page Up and Down move by a page, and with Alt they move sideways.
            // blockedNavigation's 16 and 128 are the bits the scroll-lock and extended-mode
            // bindings on these keys require.
            this.AddItem(SpreadsheetCommandType.CellPageBelow, Keys.Next, Keys.None, none, blockedNavigation, false);
            this.AddItem(SpreadsheetCommandType.CellPageAbove, Keys.Prior, Keys.None, none, blockedNavigation, false);
            this.AddItem(SpreadsheetCommandType.CellPageLeft, Keys.Prior, Keys.Alt, none, blockedNavigation, false);
            this.AddItem(SpreadsheetCommandType.CellPageRight, Keys.Next, Keys.Alt, none, blockedNavigation, false);

            // Shift with Page keys extends the selection by a page. In extended selection mode,
            // the unshifted keys are bound to the same commands.
            this.AddItem(SpreadsheetCommandType.SelectCellPageBelow, Keys.Next, Keys.Shift, none, blockedScrollLock, false);
            this.AddItem(SpreadsheetCommandType.SelectCellPageAbove, Keys.Prior, Keys.Shift, none, blockedScrollLock, false);
            this.AddItem(SpreadsheetCommandType.SelectCellPageLeft, Keys.Prior, Keys.Shift | Keys.Alt, none, blockedScrollLock, false);
            this.AddItem(SpreadsheetCommandType.SelectCellPageRight, Keys.Next, Keys.Shift | Keys.Alt, none, blockedScrollLock, false);

            this.AddItem(SpreadsheetCommandType.SelectCellPageBelow, Keys.Next, Keys.None, extendedSelectionMode, blockedScrollLock, false);
            this.AddItem(SpreadsheetCommandType.SelectCellPageAbove, Keys.Prior, Keys.None, extendedSelectionMode, blockedScrollLock, false);
            this.AddItem(SpreadsheetCommandType.SelectCellPageLeft, Keys.Prior, Keys.Alt, extendedSelectionMode, blockedScrollLock, false);
            this.AddItem(SpreadsheetCommandType.SelectCellPageRight, Keys.Next, Keys.Alt, extendedSelectionMode, blockedScrollLock, false);

            // Ctrl+Home has four bindings split by frozen's 8 and extendedSelectionMode's 128.
            // This one disallows both, the scrollable variant requires 8, the select variant
            // requires 128, and the scrollable select variant requires 136.
            this.AddItem(SpreadsheetCommandType.FirstCellInWorksheet, Keys.Home, Keys.Control, none, blockedExtendedFrozen, false);
            // blockedFirstCellInRow (1077936312) contains 8, 16, 32, 128 and 4194304. Those are
            // the bits required by every other plain Home binding: frozen, scroll lock, end mode,
            // extended and unlocked navigation.
            this.AddItem(SpreadsheetCommandType.FirstCellInRow, Keys.Home, Keys.None, none, blockedFirstCellInRow, false);

            // Frozen panes move Ctrl+Home and Home to the first scrollable cell. These bindings
            // require the 8 that the two bindings above disallow.
            this.AddItem(SpreadsheetCommandType.FirstScrollableCellInWorksheet, Keys.Home, Keys.Control, frozen, blockedExtended, false);
            this.AddItem(SpreadsheetCommandType.FirstScrollableCellInRow, Keys.Home, Keys.None, frozen, blockedScrollableRow, false);

            // Shift+Ctrl+Home and Shift+Home select instead. Their masks leave out 16 and 32 in
            // different ways: blockedFrozen holds neither, blockedSelectFirstInRow holds both.
            this.AddItem(SpreadsheetCommandType.SelectFirstCellInWorksheet, Keys.Home, Keys.Shift | Keys.Control, none, blockedFrozen, false);
            this.AddItem(SpreadsheetCommandType.SelectFirstCellInRow, Keys.Home, Keys.Shift, none, blockedSelectFirstInRow, false);

            this.AddItem(SpreadsheetCommandType.SelectFirstCellInWorksheet, Keys.Home, Keys.Control, extendedSelectionMode, blockedFrozen, false);
            this.AddItem(SpreadsheetCommandType.SelectFirstCellInRow, Keys.Home, Keys.None, extendedSelectionMode, blockedSelectFirstInRow, false);

            // The frozen selection variants require 8, or 136 in extended mode.
            this.AddItem(SpreadsheetCommandType.SelectFirstScrollableCellInWorksheet, Keys.Home, Keys.Shift | Keys.Control, frozen, blocked, false);
            this.AddItem(SpreadsheetCommandType.SelectFirstScrollableCellInRow, Keys.Home, Keys.Shift, frozen, blockedSelectCell, false);
            this.AddItem(SpreadsheetCommandType.SelectFirstScrollableCellInWorksheet, Keys.Home, Keys.Control, extendedFrozen, blocked, false);
            this.AddItem(SpreadsheetCommandType.SelectFirstScrollableCellInRow, Keys.Home, Keys.None, extendedFrozen, blockedSelectCell, false);

            // With unlockedNavigation's 4194304 set, Home and End jump to the first and last
            // unlocked cells. Tab and Shift+Tab move right and left, listing only renaming as
            // disallowed.
            this.AddItem(SpreadsheetCommandType.FirstUnlockedCell, Keys.Home, Keys.None, unlockedNavigation, blockedCellMove, false);
            this.AddItem(SpreadsheetCommandType.LastUnlockedCell, Keys.End, Keys.None, unlockedNavigation, blockedCellMove, false);
            this.AddItem(SpreadsheetCommandType.CellRight, Keys.Tab, Keys.None, unlockedNavigation, renaming, false);
            this.AddItem(SpreadsheetCommandType.CellLeft, Keys.Tab, Keys.Shift, unlockedNavigation, renaming, false);
            
            // Ctrl+End lists blockedExtended as disallowed. Extended mode moves Ctrl+End to the
            // selecting variant, and plain End in that mode selects to the last used cell in the
            // row.
            this.AddItem(SpreadsheetCommandType.LastUsedCell, Keys.End, Keys.Control, none, blockedExtended, false);
            this.AddItem(SpreadsheetCommandType.SelectLastUsedCell, Keys.End, Keys.Shift | Keys.Control, none, blocked, false);
            this.AddItem(SpreadsheetCommandType.SelectLastUsedCell, Keys.End, Keys.Control, extendedSelectionMode, blocked, false);
            this.AddItem(SpreadsheetCommandType.SelectLastUsedCellInRow, Keys.End, Keys.None, extendedSelectionMode, blockedScrollLock, false);

            // Ctrl+A and Ctrl+Shift+Space both select the current region and list editing as
            // disallowed.
            this.AddItem(SpreadsheetCommandType.SelectCurrentRegion, Keys.A, Keys.Control, none, editing, false);
            this.AddItem(SpreadsheetCommandType.SelectCurrentRegion, Keys.Space, Keys.Shift | Keys.Control, none, editing, false);
            #endregion // Navigation/Selecting

            #region ScrollRegion
            // Scroll-lock arrows require 16 and list blockedScroll (1073741856, which includes 32
            // but not 128) as disallowed.
            this.AddItem(SpreadsheetCommandType.ScrollLeft, Keys.Left, Keys.None, scrollLock, blockedScroll, false);
            this.AddItem(SpreadsheetCommandType.ScrollRight, Keys.Right, Keys.None, scrollLock, blockedScroll, false);
            this.AddItem(SpreadsheetCommandType.ScrollUp, Keys.Up, Keys.None, scrollLock, blockedScroll, false);
            this.AddItem(SpreadsheetCommandType.ScrollDown, Keys.Down, Keys.None, scrollLock, blockedScroll, false);
            // Control with arrows, and the Page keys, scroll by pages when 16 is set. The
            // disallowed mask is only blocked.
            this.AddItem(SpreadsheetCommandType.ScrollPageLeft, Keys.Left, Keys.Control, scrollLock, blocked, false);
            this.AddItem(SpreadsheetCommandType.ScrollPageRight, Keys.Right, Keys.Control, scrollLock, blocked, false);
            this.AddItem(SpreadsheetCommandType.ScrollPageAbove, Keys.Up, Keys.Control, scrollLock, blocked, false);
            this.AddItem(SpreadsheetCommandType.ScrollPageBelow, Keys.Down, Keys.Control, scrollLock, blocked, false);
            this.AddItem(SpreadsheetCommandType.ScrollPageBelow, Keys.Next, Keys.None, scrollLock, blocked, false);
            this.AddItem(SpreadsheetCommandType.ScrollPageAbove, Keys.Prior, Keys.None, scrollLock, blocked, false);
            this.AddItem(SpreadsheetCommandType.ScrollPageLeft, Keys.Prior, Keys.Alt, scrollLock, blocked, false);
            this.AddItem(SpreadsheetCommandType.ScrollPageRight, Keys.Next, Keys.Alt, scrollLock, blocked, false);
            
            // With scroll lock set, Home and End go to the first and last cell in view, and Shift
            // makes them select.
            this.AddItem(SpreadsheetCommandType.FirstCellInView, Keys.Home, Keys.None, scrollLock, blockedScroll, false);
            this.AddItem(SpreadsheetCommandType.LastCellInView, Keys.End, Keys.None, scrollLock, blocked, false);

            this.AddItem(SpreadsheetCommandType.SelectFirstCellInView, Keys.Home, Keys.Shift, scrollLock, blockedScroll, false);
            this.AddItem(SpreadsheetCommandType.SelectLastCellInView, Keys.End, Keys.Shift, scrollLock, blocked, false);

            // The end-mode bindings pass true. Each adds an ExitEndMode binding on the same key
            // and modifiers with the same endMode requirement, right after itself in the list.
            this.AddItem(SpreadsheetCommandType.EdgeCellWithDataLeft, Keys.Left, Keys.None, endMode, blockedExtended, true);
            this.AddItem(SpreadsheetCommandType.EdgeCellWithDataRight, Keys.Right, Keys.None, endMode, blockedExtended, true);
            this.AddItem(SpreadsheetCommandType.EdgeCellWithDataAbove, Keys.Up, Keys.None, endMode, blockedExtended, true);
            this.AddItem(SpreadsheetCommandType.EdgeCellWithDataBelow, Keys.Down, Keys.None, endMode, blockedExtended, true);
            // In end mode, Home is bound to LastUsedCell and Enter to LastUsedCellInRow.
            this.AddItem(SpreadsheetCommandType.LastUsedCell, Keys.Home, Keys.None, endMode, blockedExtended, true);

            this.AddItem(SpreadsheetCommandType.LastUsedCellInRow, Keys.Enter, Keys.None, endMode, blocked, true);

            // In end mode, Shift+arrow selects to the data edge. The disallowed mask is
            // blockedScrollLock.
            this.AddItem(SpreadsheetCommandType.SelectEdgeCellWithDataLeft, Keys.Left, Keys.Shift, endMode, blockedScrollLock, true);
            this.AddItem(SpreadsheetCommandType.SelectEdgeCellWithDataRight, Keys.Right, Keys.Shift, endMode, blockedScrollLock, true);
            this.AddItem(SpreadsheetCommandType.SelectEdgeCellWithDataAbove, Keys.Up, Keys.Shift, endMode, blockedScrollLock, true);
            this.AddItem(SpreadsheetCommandType.SelectEdgeCellWithDataBelow, Keys.Down, Keys.Shift, endMode, blockedScrollLock, true);

            this.AddItem(SpreadsheetCommandType.SelectLastUsedCell, Keys.Home, Keys.Shift, endMode, blocked, true);
            
            this.AddItem(SpreadsheetCommandType.SelectLastUsedCellInRow, Keys.Enter, Keys.Shift, endMode, blocked, true);

            // When both end mode and extended selection mode are set (160), plain arrows and Home
            // select. These bindings also append ExitEndMode companions.
            this.AddItem(SpreadsheetCommandType.SelectEdgeCellWithDataLeft, Keys.Left, Keys.None, extendedEndMode, blockedScrollLock, true);
            this.AddItem(SpreadsheetCommandType.SelectEdgeCellWithDataRight, Keys.Right, Keys.None, extendedEndMode, blockedScrollLock, true);
            this.AddItem(SpreadsheetCommandType.SelectEdgeCellWithDataAbove, Keys.Up, Keys.None, extendedEndMode, blockedScrollLock, true);
            this.AddItem(SpreadsheetCommandType.SelectEdgeCellWithDataBelow, Keys.Down, Keys.None, extendedEndMode, blockedScrollLock, true);
            this.AddItem(SpreadsheetCommandType.SelectLastUsedCell, Keys.Home, Keys.None, extendedEndMode, blocked, true);
            #endregion // ScrollRegion
        }

        /// <summary>
        /// Passes Zero for both masks, and false for exitEndMode by default.
        /// </summary>
        private void AddItem(SpreadsheetCommandType cmd, Keys key, Keys requiredModifier)
        {
            this.AddItem(cmd, key, requiredModifier, Zero, Zero);
        }

        /// <summary>
        /// The parameters take the required mask before the disallowed one, but the KeyMapping
        /// constructor below takes the disallowed mask first. Keep this order in mind when adding
        /// bindings.
        /// </summary>
        private void AddItem(
            SpreadsheetCommandType cmd,
            Keys key,
            Keys requiredModifier,
            LongValue required,
            LongValue disallowed,
            bool exitEndMode = false)
        {
            // int.MinValue has only the top bit of a 32-bit int set. Every binding, including
            // those passed none, therefore gets that one Low bit in its disallowed mask.
            disallowed = disallowed.OrLow(int.MinValue);

            // The last argument is Control|Shift|Alt with the required modifiers removed. For
            // example, Shift gives Control|Alt, Keys.None gives all three, and Shift|Control gives
            // Alt.
            _items.Add(new KeyMapping((int)cmd, disallowed, required, key, requiredModifier, (Keys)((int)(Keys.Control | Keys.Shift | Keys.Alt) & ~(int)requiredModifier)));

            // The companion ExitEndMode binding has the same key, modifiers and required mask. The
            // nested call uses the default false, so this adds at most one extra binding.
            if (exitEndMode)
                this.AddItem(SpreadsheetCommandType.ExitEndMode, key, requiredModifier, required, disallowed);
        }

        #endregion // AddItems

        #endregion // Helper Methods

        #endregion // Private Methods

        #region Public Methods

        #region GetMinimumStates
        /// <summary>
        /// Fills only the requirement table and returns the builder's own dictionary, not a copy.
        /// Each call builds a new one, so changes a caller makes do not reach later calls.
        /// </summary>
        internal static IDictionary<int, Requirement> GetMinimumStates()
        {
            SpreadsheetCommandBuilder builder = new SpreadsheetCommandBuilder();
            builder.InitializeRequirements();
            return builder._requirements;
        }
        #endregion // GetMinimumStates

        #region GetKeyMappings

        /// <summary>
        /// Fills only the key bindings. ToArray copies them into a new array in insertion order.
        /// </summary>
        internal static KeyMapping[] GetKeyMappings()
        {
            SpreadsheetCommandBuilder builder = new SpreadsheetCommandBuilder();
            builder.AddItems();
            return builder._items.ToArray();
        }

        #endregion // GetKeyMappings

        #region CreateCommandMap

        /// <summary>
        /// Fills both collections. The two fills write separate collections, so their order has no
        /// effect. CommandMap receives a new array of bindings and the builder's dictionary object
        /// itself.
        /// </summary>
        internal static CommandMap CreateCommandMap()
        {
            SpreadsheetCommandBuilder builder = new SpreadsheetCommandBuilder();
            builder.InitializeRequirements();
            builder.AddItems();

            return new CommandMap(builder._items.ToArray(), builder._requirements);
        }

        #endregion // CreateCommandMap

        #endregion // Public Methods

        #endregion // SpreadsheetCommandBuilder
    }
}
