// Stands in for the enumerations of Infragistics.Win.UltraWinGrid that the programs set.
using System;

namespace Infragistics.Win.UltraWinGrid
{
    public enum Activation { AllowEdit, ActivateOnly, NoEdit, Disabled }
    public enum AllowAddNew { Default, No, Yes, FixedAddRowOnTop, FixedAddRowOnBottom, TemplateOnTop, TemplateOnBottom }
    public enum AllowMultiCellOperation { Default, All, Copy, CopyWithHeaders, None }
    public enum AllowRowSummaries { Default, BasedOnDataType, ExtendFromRowsProximity, OnBottom, SingleSummary, SingleSummaryBasedOnDataType, True }
    public enum AutoFitStyle { Default, AllRowsInBand, ExtendLastColumn, None, ResizeAllColumns }
    public enum ButtonDisplayStyle { Default, Always }
    public enum CellClickAction { Default, CellSelect, EditAndSelectText, RowSelect }
    public enum ClippingOverride { Default, Yes }
    public enum ColumnStyle { Default, Button, DropDownList, DropDownValidate, TextBox }
    public enum ExcludeFromColumnChooser { Default, False, True }
    public enum FilterComparisionOperator { Equals, NotEquals, LessThan, LessThanOrEqualTo, GreaterThan, GreaterThanOrEqualTo, Like, NotLike, Match, DoesNotMatch, StartsWith, DoesNotStartWith, EndsWith, DoesNotEndWith, Contains, DoesNotContain, Custom }
    public enum GridRowType { Default, GroupByRow }
    public enum GroupByMode { Default, Value }
    public enum GroupBySummaryDisplayStyle { Default, SummaryCells }
    public enum HeaderClickAction { Default, Select, SortMulti, SortSingle }
    public enum HeaderPlacement { Default, FixedOnTop, OncePerRowIsland, RepeatOnBreak }
    public enum MergedCellContentArea { Default, VisibleRect }
    public enum MergedCellEvaluationType { Default, MergeSameText }
    public enum MergedCellStyle { Default, Always, Never }
    public enum AutoResizeColumnWidthOptions { All }
    public enum PerformAutoSizeType { Default, None, VisibleRows }
    public enum RefreshRow { Default, ReloadData }
    public enum RowConnectorStyle { Default, Solid }
    public enum RowLayoutColumnInfoContext { Default, Band }
    public enum RowLayoutSizing { Default, Both, Horizontal }
    public enum RowLayoutStyle { Default, ColumnLayout, GroupLayout }
    public enum RowSelectorHeaderStyle { Default, ColumnChooserButton, ExtendFirstColumn, SeparateElement }
    public enum RowSelectorNumberStyle { Default, None, RowIndex, RowNumbers, VisibleIndex }
    public enum RowSizing { Default, AutoFree, Free }
    public enum ScrollBounds { Default, ScrollToFill, ScrollToLastItem }
    public enum ScrollStyle { Default, Immediate }
    public enum SelectType { Default, Single, SingleAutoDrag }
    public enum SortComparisonType { Default, CaseInsensitive }
    public enum SortIndicator { Default, None, Ascending, Descending, Disabled }
    [Flags] public enum SummaryDisplayAreas { None = 0, Top = 1, Bottom = 4, BottomFixed = 8, InGroupByRows = 16, GroupByRowsFooter = 32, HideDataRowFooters = 64, RootRowsFootersOnly = 128, BottomScrollingRegion = 256, BottomFixedRight = 512, Default = 1024 }
    public enum SummaryPosition { Default, Right, UseSummaryPositionColumn }
    public enum SummaryType { Sum, Count, Average, Minimum, Maximum, Formula, Custom }
    public enum TipStyle { Default, Hide }
    public enum UltraComboStyle { Default, DropDownList }
    public enum UltraGridAction { Default, AboveCell, BelowCell, CommitRow, EnterEditMode, ExitEditMode, FirstCellInRow, NextCellByTab, PrevCellByTab, SelectAllText }
    public enum ViewStyle { Default, SingleBand, MultiBand }
    public enum ViewStyleBand { Default, OutlookGroupBy }
}
