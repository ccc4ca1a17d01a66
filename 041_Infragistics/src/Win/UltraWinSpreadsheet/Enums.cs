/*
 * Declares the identifier enums, flag sets and one delegate type for the spreadsheet control's
 * namespace. It numbers the properties of the formula bar, the control and internal use, along
 * with events, event groups and user-invokable actions. It also provides choice lists for edit
 * mode, selection mode, context-menu area, validation-error handling, Enter-key direction, filter
 * operators, prompt triggers and tab-area buttons. Three enums carry [Flags] and give each basic
 * member its own bit, so values can be OR-ed together: cell range borders, element states and the
 * 64-bit control state. Every non-flag enum numbers its members densely from zero, so its zero
 * member is also its default value.
 */
using System;

namespace Infragistics.Win.UltraWinSpreadsheet
{
    #region FormulaBarPropertyIds

    /// <summary>
    /// Identifies the properties of the formula bar.
    /// </summary>
    public enum FormulaBarPropertyIds
    {
        /// <summary>
        /// Values run 0 through 18 with no gaps: the appearance entries come first (0 to 10), then
        /// visibility, the four border styles, and the height, expansion and name box width
        /// settings.
        /// </summary>
        Appearance = 0,
        NameBoxAppearance = 1,
        NameBoxSplitterAppearance = 2,
        ButtonsAreaAppearance = 3,
        ButtonAppearance = 4,
        ButtonHotTrackingAppearance = 5,
        CancelButtonAppearance = 6,
        CancelButtonHotTrackingAppearance = 7,
        EnterButtonAppearance = 8,
        EnterButtonHotTrackingAppearance = 9,
        FormulaTextBoxAppearance = 10,
        Visible = 11,
        BorderStyle = 12,
        BorderStyleNameBox = 13,
        BorderStyleButtonsArea = 14,
        BorderStyleFormulaTextBox = 15,
        HeightInLines = 16,
        Expanded = 17,
        NameBoxWidth = 18,
    }

    #endregion // FormulaBarPropertyIds

    #region InternalPropertyIds

    /// <summary>
    /// Internal property ids numbered 0 through 15. Several names repeat those in PropertyIds with
    /// different numbers: Appearance is 0 here but 9 there, and Workbook is 13 here but 46 there. A
    /// numeric cast from one enum to the other therefore does not map a name to the same name.
    /// </summary>
    internal enum InternalPropertyIds
    {
        Appearance = 0,
        NameBoxAppearance = 1,
        NameBoxSplitterAppearance = 2,
        Appearances = 3,
        ImageList = 4,
        ImageTransparentColor = 5,
        GesturesEnabled = 6,
        FormulaBar = 7,
        BorderStyle = 8,
        SpreadsheetLook = 9,
        ScrollBarLook = 10,
        Panes = 11,
        Font = 12,
        Workbook = 13,
        UndoManager = 14,
        CurrentState = 15,
    }

    #endregion // InternalPropertyIds

    #region KeyboardFocusedObject

    /// <summary>
    /// Names which part of the control holds keyboard focus; None is 0, so it is the value of an
    /// unset field of this type.
    /// </summary>
    internal enum KeyboardFocusedObject
    {
        None = 0,
        NameBox = 1,
        FormulaTextBox = 2,
        Cell = 3,
        TabItem = 4,
    }

    #endregion // KeyboardFocusedObject

    #region PropertyIds

    /// <summary>
    /// Identifies the properties of the spreadsheet.
    /// </summary>
    public enum PropertyIds
    {
        /// <summary>
        /// Members are numbered 0 through 47 in alphabetical order of their names, with no gaps.
        /// Names shared with FormulaBarPropertyIds or InternalPropertyIds carry different numbers
        /// here, for example Appearance 9 versus 0.
        /// </summary>
        ActiveCell = 0,
        ActivePane = 1,
        ActiveSelection = 2,
        ActiveSelectionCellRangeFormat = 3,
        ActiveTable = 4,
        ActiveWorksheet = 5,
        ActualExtent = 6,
        AllowAddWorksheet = 7,
        AllowDeleteWorksheet = 8,
        Appearance = 9,
        Appearances = 10,
        AreGridlinesVisible = 11,
        AreHeadersVisible = 12,
        BorderStyle = 13,
        CellEditMode = 14,
        ChartAdapter = 15,
        ColumnScrollRegion = 16,
        CurrentState = 17,
        EndIndex = 18,
        EnterKeyNavigationDirection = 19,
        FixedDecimalPlaceCount = 20,
        Font = 21,
        FormulaBar = 22,
        GesturesEnabled = 23,
        ImageList = 24,
        ImageTransparentColor = 25,
        IsEnterKeyNavigationEnabled = 26,
        IsFixedDecimalEnabled = 27,
        IsFrozen = 28,
        IsInEditMode = 29,
        IsInEndMode = 30,
        IsRenamingWorksheet = 31,
        IsUndoEnabled = 32,
        NameBoxAppearance = 33,
        NameBoxSplitterAppearance = 34,
        Panes = 35,
        RowScrollRegion = 36,
        ScrollBarLook = 37,
        SelectedWorksheets = 38,
        Selection = 39,
        SelectionMode = 40,
        SpreadsheetLook = 41,
        StartIndex = 42,
        UndoManager = 43,
        ValidationInputMessagePosition = 44,
        VisibleRange = 45,
        Workbook = 46,
        ZoomLevel = 47,
    }

    #endregion // PropertyIds

    #region SpreadsheetCellEditMode

    /// <summary>
    /// Three edit states, where 0 means no cell is being edited. The two editing values differ in
    /// whether arrow keys move between cells or inside the cell; the second matches the
    /// ArrowKeysNavigateWithinCell bit of UltraSpreadsheetState.
    /// </summary>
    public enum SpreadsheetCellEditMode
    {
        NotInEditMode = 0,
        ArrowKeysNavigateBetweenCells = 1,
        ArrowKeysNavigateInCell = 2,
    }

    #endregion // SpreadsheetCellEditMode

    #region SpreadsheetCellRangeBorders

    /// <summary>
    /// Borders as bit flags: the six straight borders take bits 1 through 32 and the two diagonals
    /// take 64 and 128. Any set can be combined with |; for example, LeftBorder | TopBorder = 3.
    /// </summary>
    [Flags]
    public enum SpreadsheetCellRangeBorders
    {
        LeftBorder = 1,
        TopBorder = 2,
        RightBorder = 4,
        BottomBorder = 8,
        InsideHorizontal = 16,
        InsideVertical = 32,
        DiagonalDown = 64,
        DiagonalUp = 128,
        /// <summary>
        /// Combined masks: OutsideBorder 15 = 1 + 2 + 4 + 8, InsideBorder 48 = 16 + 32, and
        /// AllBorder 63 = 15 + 48. AllBorder leaves out both diagonal bits, so those must be OR-ed
        /// in separately. A HasFlag test against a mask is true only when every bit of the mask is
        /// set.
        /// </summary>
        OutsideBorder = 15,
        InsideBorder = 48,
        AllBorder = 63,
    }

    #endregion // SpreadsheetCellRangeBorders

    #region SpreadsheetCellSelectionMode

    /// <summary>
    /// Selection behaviour applied when cells are picked; Normal is 0 and so the default. The three
    /// values line up with the SwitchTo...SelectionMode actions and the IsIn...SelectionMode state
    /// bits.
    /// </summary>
    public enum SpreadsheetCellSelectionMode
    {
        Normal = 0,
        ExtendSelection = 1,
        AddToSelection = 2,
    }

    #endregion // SpreadsheetCellSelectionMode

    #region SpreadsheetContextMenuArea

    /// <summary>
    /// Where a context menu was requested, 0 through 7; Column is 0 and therefore the default
    /// value.
    /// </summary>
    public enum SpreadsheetContextMenuArea
    {
        Column = 0,
        Row = 1,
        Cell = 2,
        Tab = 3,
        InPlaceEditor = 4,
        FormulaBarEditor = 5,
        SelectAllButton = 6,
        TableCell = 7,
    }

    #endregion // SpreadsheetContextMenuArea

    #region SpreadsheetEditModeValidationErrorAction

    /// <summary>
    /// Choices for handling a validation failure during editing; ShowPrompt is 0, so it is what an
    /// unset field of this type holds.
    /// </summary>
    public enum SpreadsheetEditModeValidationErrorAction
    {
        ShowPrompt = 0,
        StayInEditMode = 1,
        RevertChange = 2,
        AcceptChange = 3,
    }

    #endregion // SpreadsheetEditModeValidationErrorAction

    #region SpreadsheetEnterKeyNavigationDirection

    /// <summary>
    /// Enter-key navigation direction; Down is 0 and therefore the default. Opposite directions
    /// differ by 2 (Down 0 and Up 2, Right 1 and Left 3).
    /// </summary>
    public enum SpreadsheetEnterKeyNavigationDirection
    {
        Down = 0,
        Right = 1,
        Up = 2,
        Left = 3,
    }

    #endregion // SpreadsheetEnterKeyNavigationDirection

    #region SpreadsheetFilterDialogOption

    /// <summary>
    /// Comparison operators for the filter dialog, 0 through 13. The text tests come in pairs with
    /// their negation (BeginsWith 6 and DoesNotBeginWith 7, EndsWith 8 and 9, Contains 10 and 11),
    /// and Between and Custom close the list.
    /// </summary>
    public enum SpreadsheetFilterDialogOption
    {
        Equals = 0,
        NotEqual = 1,
        GreaterThan = 2,
        GreaterThanOrEqual = 3,
        LessThan = 4,
        LessThanOrEqual = 5,
        BeginsWith = 6,
        DoesNotBeginWith = 7,
        EndsWith = 8,
        DoesNotEndWith = 9,
        Contains = 10,
        DoesNotContain = 11,
        Between = 12,
        Custom = 13,
    }

    #endregion // SpreadsheetFilterDialogOption

    #region SpreadsheetUserPromptTrigger

    /// <summary>
    /// Situations that raise a user prompt, numbered 0 through 32 with no gaps;
    /// ClearCellContentError is 0 and therefore the default value.
    /// </summary>
    public enum SpreadsheetUserPromptTrigger
    {
        ClearCellContentError = 0,
        FormulaParseError = 1,
        EditError = 2,
        InvalidWorksheetName = 3,
        ConflictingWorksheetName = 4,
        DeletingWorksheets = 5,
        InvalidCommandForOverlappingSelections = 6,
        InvalidCommandForMultipleSelections = 7,
        InvalidCommandForMixedCellSelections = 8,
        InvalidNameBoxValue = 9,
        PasteCellRangeSize = 10,
        PasteMultipleSourceAndTargetRanges = 11,
        PasteInvalidSourceRanges = 12,
        PasteInvalidSheetCount = 13,
        PasteError = 14,
        PasteIntersectsMergedCells = 15,
        PasteMultipleSheetsTables = 16,
        CopyError = 17,
        IntersectsMergedCells = 18,
        CopyInvalidRanges = 19,
        General = 20,
        TableChangeWithMultipleSelectedSheets = 21,
        InvalidHyperlinkAddress = 22,
        InvalidHyperlinkReference = 23,
        InvalidProtectedWorksheetChange = 24,
        NoSingleAllowedEditRange = 25,
        InvalidArrayFormulaLockedState = 26,
        ChangePartOfDataTable = 27,
        DeletingLockedColumnCells = 28,
        DeletingLockedRowCells = 29,
        LargePasteOperation = 30,
        InvalidSortOrFilterRange = 31,
        LargeCopyOperation = 32,
    }

    #endregion // SpreadsheetUserPromptTrigger

    #region States

    /// <summary>
    /// Element state flags: None (0) means no bit is set and HotTracking is the single bit 1, so it
    /// is tested with a bitwise AND rather than equality once more bits exist.
    /// </summary>
    [Flags]
    internal enum States
    {
        None = 0,
        HotTracking = 1,
    }

    #endregion // States

    #region TabAreaButtonType

    /// <summary>
    /// Buttons in the worksheet tab area, 0 through 4. The two ActivateOutOfView buttons pair with
    /// the IsPrevious/IsNextWorksheetTabOutOfView state bits.
    /// </summary>
    public enum TabAreaButtonType
    {
        ScrollPrevious = 0,
        ScrollNext = 1,
        ActivatePreviousOutOfView = 2,
        ActivateNextOutOfView = 3,
        AddSheet = 4,
    }

    #endregion // TabAreaButtonType

    #region UltraSpreadsheetAction

    /// <summary>
    /// Every user-invokable command, numbered 0 through 203 with no gaps. Many commands come in
    /// families of four directions (Left, Right, Above, Below), and the Select variants from 41
    /// onward repeat the navigation commands with selection extended.
    /// </summary>
    public enum UltraSpreadsheetAction
    {
        ActivatePreviousPane = 0,
        ActivateNextPane = 1,
        CellInSelectionRight = 2,
        CellInSelectionLeft = 3,
        CellInSelectionAbove = 4,
        CellInSelectionBelow = 5,
        CellRight = 6,
        CellLeft = 7,
        CellAbove = 8,
        CellBelow = 9,
        CellWithDataLeft = 10,
        CellWithDataRight = 11,
        CellWithDataAbove = 12,
        CellWithDataBelow = 13,
        EdgeCellWithDataLeft = 14,
        EdgeCellWithDataRight = 15,
        EdgeCellWithDataAbove = 16,
        EdgeCellWithDataBelow = 17,
        CellPageBelow = 18,
        CellPageAbove = 19,
        CellPageRight = 20,
        CellPageLeft = 21,
        ScrollLeft = 22,
        ScrollRight = 23,
        ScrollUp = 24,
        ScrollDown = 25,
        ScrollPageLeft = 26,
        ScrollPageRight = 27,
        ScrollPageAbove = 28,
        ScrollPageBelow = 29,
        FirstCellInRow = 30,
        FirstCellInView = 31,
        FirstCellInWorksheet = 32,
        FirstScrollableCellInRow = 33,
        FirstScrollableCellInWorksheet = 34,
        LastCellInView = 35,
        /// <summary>
        /// EnterEndMode and ExitEndMode toggle the mode reported by IsInEndMode in PropertyIds and
        /// in UltraSpreadsheetState.
        /// </summary>
        EnterEndMode = 36,
        ExitEndMode = 37,
        LastUsedCell = 38,
        LastUsedCellInRow = 39,
        SelectCurrentRegion = 40,
        SelectCellRight = 41,
        SelectCellLeft = 42,
        SelectCellAbove = 43,
        SelectCellBelow = 44,
        SelectCellWithDataLeft = 45,
        SelectCellWithDataRight = 46,
        SelectCellWithDataAbove = 47,
        SelectCellWithDataBelow = 48,
        SelectEdgeCellWithDataLeft = 49,
        SelectEdgeCellWithDataRight = 50,
        SelectEdgeCellWithDataAbove = 51,
        SelectEdgeCellWithDataBelow = 52,
        SelectCellPageBelow = 53,
        SelectCellPageAbove = 54,
        SelectCellPageRight = 55,
        SelectCellPageLeft = 56,
        SelectFirstCellInRow = 57,
        SelectFirstCellInView = 58,
        SelectFirstCellInWorksheet = 59,
        SelectFirstScrollableCellInRow = 60,
        SelectFirstScrollableCellInWorksheet = 61,
        SelectLastCellInView = 62,
        SelectLastUsedCell = 63,
        SelectLastUsedCellInRow = 64,
        SelectRows = 65,
        SelectColumns = 66,
        SelectAllCells = 67,
        /// <summary>
        /// The three switch actions correspond one to one with SpreadsheetCellSelectionMode Normal,
        /// ExtendSelection and AddToSelection.
        /// </summary>
        SwitchToNormalSelectionMode = 68,
        SwitchToExtendSelectionMode = 69,
        SwitchToAddToSelectionMode = 70,
        FirstCellInViewWithinSelection = 71,
        LastCellInViewWithinSelection = 72,
        EnterEditMode = 73,
        EnterEditModeAndClearValue = 74,
        ExitEditModeAndUpdateActiveCell = 75,
        ExitEditModeAndUpdateSelectedCells = 76,
        ExitEditModeAndCreateArrayFormula = 77,
        ExitEditModeAndDiscardChanges = 78,
        ClearContents = 79,
        SelectCurrentArray = 80,
        CellInNextSelectionRange = 81,
        CellInPreviousSelectionRange = 82,
        SelectVisibleCellsOnly = 83,
        SelectActiveCellOnly = 84,
        Redo = 85,
        Undo = 86,
        EnterKeyNavigation = 87,
        ShiftEnterKeyNavigation = 88,
        HideColumns = 89,
        UnhideColumns = 90,
        HideRows = 91,
        UnhideRows = 92,
        AutoFitRowHeight = 93,
        AutoFitColumnWidth = 94,
        MergeCellsAcross = 95,
        MergeCells = 96,
        MergeCellsAndCenter = 97,
        UnmergeCells = 98,
        AddNewWorksheet = 99,
        InsertNewWorksheets = 100,
        ActivateNextWorksheet = 101,
        ActivatePreviousWorksheet = 102,
        ActivateAndSelectNextWorksheet = 103,
        ActivateAndSelectPreviousWorksheet = 104,
        ScrollNextWorksheet = 105,
        ScrollPreviousWorksheet = 106,
        ScrollToFirstWorksheet = 107,
        ScrollToLastWorksheet = 108,
        ActivatePreviousOutOfViewWorksheet = 109,
        ActivateNextOutOfViewWorksheet = 110,
        SelectAllWorksheets = 111,
        UnselectWorksheets = 112,
        RenameWorksheet = 113,
        DeleteWorksheets = 114,
        ZoomIn = 115,
        ZoomOut = 116,
        ZoomToSelection = 117,
        ZoomTo100 = 118,
        ToggleBold = 119,
        ToggleItalic = 120,
        ToggleStrikeThrough = 121,
        ToggleWrapText = 122,
        IncreaseIndentation = 123,
        DecreaseIndentation = 124,
        IncreaseFontSize = 125,
        DecreaseFontSize = 126,
        AlignHorizontalCenter = 127,
        AlignHorizontalJustify = 128,
        AlignHorizontalLeft = 129,
        AlignHorizontalRight = 130,
        AlignVerticalTop = 131,
        AlignVerticalMiddle = 132,
        AlignVerticalBottom = 133,
        ToggleSplitPanes = 134,
        ToggleFreezePanes = 135,
        FreezeFirstRow = 136,
        FreezeFirstColumn = 137,
        RemoveColumnScrollRegionSplit = 138,
        SnapColumnScrollRegionSplit = 139,
        RemoveRowScrollRegionSplit = 140,
        SnapRowScrollRegionSplit = 141,
        RemoveScrollRegionSplits = 142,
        SnapScrollRegionSplits = 143,
        DeleteRows = 144,
        InsertRows = 145,
        DeleteColumns = 146,
        InsertColumns = 147,
        Cut = 148,
        Copy = 149,
        Paste = 150,
        ToggleCellEditMode = 151,
        InsertCellsShiftRight = 152,
        InsertCellsShiftDown = 153,
        DeleteCellsShiftLeft = 154,
        DeleteCellsShiftUp = 155,
        InsertCells = 156,
        DeleteCells = 157,
        ClearFormats = 158,
        ToggleShowFormulasInCells = 159,
        ToggleUnderline = 160,
        ToggleDoubleUnderline = 161,
        ToggleSuperscript = 162,
        ToggleSubscript = 163,
        OpenHyperlink = 164,
        RemoveHyperlinks = 165,
        ClearHyperlinks = 166,
        FirstUnlockedCell = 167,
        LastUnlockedCell = 168,
        ResetNameBoxWidth = 169,
        CircleInvalidData = 170,
        ClearValidationCircles = 171,
        CancelRenameWorksheet = 172,
        CommitRenameWorksheet = 173,
        InsertTableColumns = 174,
        AddTableColumn = 175,
        InsertTableRows = 176,
        AddTableRow = 177,
        DeleteTableColumns = 178,
        DeleteTableRows = 179,
        SelectTableColumnData = 180,
        SelectEntireTableColumn = 181,
        SelectTableRow = 182,
        ToggleTableTotalRow = 183,
        ConvertTableToRange = 184,
        ToggleFilter = 185,
        SortDescending = 186,
        SortAscending = 187,
        ClearAllFilterAndSort = 188,
        ClearFilter = 189,
        ReapplyFilterAndSort = 190,
        FilterByCellValue = 191,
        FilterByCellColor = 192,
        FilterByCellFontColor = 193,
        FilterByCellIcon = 194,
        SortByCellColor = 195,
        SortByCellFontColor = 196,
        SortByCellIcon = 197,
        ShowFormatCellsDialog = 198,
        CellInTableRight = 199,
        CellInTableLeft = 200,
        ShowCellDropDown = 201,
        PickFromDropDownList = 202,
        ShowCustomSortDialog = 203,
    }

    #endregion // UltraSpreadsheetAction

    #region UltraSpreadsheetEventGroups

    /// <summary>
    /// Event groups: AllEvents 0 covers both of the others, AfterEvents 1 and BeforeEvents 2.
    /// </summary>
    public enum UltraSpreadsheetEventGroups
    {
        AllEvents = 0,
        AfterEvents = 1,
        BeforeEvents = 2,
    }

    #endregion // UltraSpreadsheetEventGroups

    #region UltraSpreadsheetEventIds

    /// <summary>
    /// Event ids 0 through 26. Mouse and gesture events come first (0 to 10), followed by the
    /// control's own events in alphabetical order, starting with ActiveCellChanged at 11.
    /// </summary>
    public enum UltraSpreadsheetEventIds
    {
        MouseEnterElement = 0,
        MouseLeaveElement = 1,
        GestureCompleted = 2,
        GestureQueryStatus = 3,
        GestureStarting = 4,
        PanGesture = 5,
        PressAndHoldGesture = 6,
        PressAndTapGesture = 7,
        RotateGesture = 8,
        TwoFingerTapGesture = 9,
        ZoomGesture = 10,
        ActiveCellChanged = 11,
        ActivePaneChanged = 12,
        ActiveTableChanged = 13,
        ActiveWorksheetChanged = 14,
        EditModeEntered = 15,
        EditModeEntering = 16,
        EditModeExited = 17,
        EditModeExiting = 18,
        EditModeValidationError = 19,
        EditRangePasswordNeeded = 20,
        HyperlinkExecuting = 21,
        PerformedAction = 22,
        PerformingAction = 23,
        SelectionChanged = 24,
        UserPromptDisplaying = 25,
        WorkbookDirtied = 26,
    }

    #endregion // UltraSpreadsheetEventIds

    #region UltraSpreadsheetState

    /// <summary>
    /// Control state as 64-bit flags: the 41 named members are distinct single bits, from
    /// HasWorkbook 1 (2^0) up to IsSingleCellSelection 1099511627776 (2^40). The long base type is
    /// needed because IsInNameBox is 2^31 = 2147483648, one past int.MaxValue, and every later
    /// member is larger still.
    /// </summary>
    [Flags]
    public enum UltraSpreadsheetState : long
    {
        HasWorkbook = 1L,
        HasWorksheet = 2L,
        HasMultiplePanes = 4L,
        HasFrozenPanes = 8L,
        HasScrollLock = 16L,
        IsInEndMode = 32L,
        /// <summary>
        /// The three selection-mode bits mirror SpreadsheetCellSelectionMode, but as separate bits
        /// nothing in the type stops more than one from being set.
        /// </summary>
        IsInNormalSelectionMode = 64L,
        IsInExtendedSelectionMode = 128L,
        IsInAddToSelectionMode = 256L,
        IsInEditMode = 512L,
        CanUndo = 1024L,
        CanRedo = 2048L,
        EnterKeyNavigation = 4096L,
        IsPreviousWorksheetTabOutOfView = 8192L,
        IsNextWorksheetTabOutOfView = 16384L,
        HasRowScrollRegionSplit = 32768L,
        HasColumnScrollRegionSplit = 65536L,
        HasMultipleSelectedWorksheets = 131072L,
        HasRowsSelected = 262144L,
        /// <summary>
        /// HasRowsSelected and HasColumnsSelected are independent bits, so both can be set at once.
        /// </summary>
        HasColumnsSelected = 524288L,
        /// <summary>
        /// The protection bits from IsWorkbookProtected (2^20) through IsDeleteRowsProtected (2^29)
        /// are independent, so a state can report any mix of them.
        /// </summary>
        IsWorkbookProtected = 1048576L,
        IsWorksheetProtected = 2097152L,
        IsNavigatingUnlockedCellsOnly = 4194304L,
        IsFormatCellsProtected = 8388608L,
        IsFormatColumnsProtected = 16777216L,
        IsFormatRowsProtected = 33554432L,
        IsInsertColumnsProtected = 67108864L,
        IsInsertRowsProtected = 134217728L,
        IsDeleteColumnsProtected = 268435456L,
        IsDeleteRowsProtected = 536870912L,
        ArrowKeysNavigateWithinCell = 1073741824L,
        IsInNameBox = 2147483648L,
        IsRenamingWorksheet = 4294967296L,
        AddWorksheet = 8589934592L,
        DeleteWorksheet = 17179869184L,
        HasTable = 34359738368L,
        MixedTableCellSelection = 68719476736L,
        IsSortProtected = 137438953472L,
        IsFilterProtected = 274877906944L,
        HasMultipleSelectionRanges = 549755813888L,
        IsSingleCellSelection = 1099511627776L,
        /// <summary>
        /// All is -1L, which in two's complement sets all 64 bits, including the 23 above bit 40
        /// that no member names. So (All &amp; x) == x for any state x, but All does not equal the
        /// OR of the 41 named bits.
        /// </summary>
        All = -1L,
    }

    #endregion // UltraSpreadsheetState

    #region VoidDelegate

    /// <summary>
    /// Delegate with no parameters and no return value, the same shape as System.Action; any
    /// parameterless void method can be wrapped in it.
    /// </summary>
    internal delegate void VoidDelegate();

    #endregion // VoidDelegate
}
