// Stand-in for the enums of Infragistics.Win.UltraWinTree that the programs and their designers set.
// Numbers are fixed where the callers cast them: ViewStyle 0 and 2 (the trace trees' show-columns switch),
// ShowExpansionIndicator 4 (the forward trace tree that builds its children on first expansion).
namespace Infragistics.Win.UltraWinTree
{
    public enum ViewStyle { Standard = 0, OutlookExpress = 2, Office2007 = 3 }
    public enum UltraTreeDisplayStyle { Standard, WindowsVista }
    public enum NodeConnectorStyle { None, Solid }
    public enum ButtonDisplayStyle { Default, Always, Automatic }
    public enum ColumnAutoSizeMode { AllNodes, VisibleNodes, SiblingNodesOnly, BestFit, Header }
    public enum AllowCellEdit { Default, Disabled, AllowEdit, Full, Always, ExceptActiveCellByMouseClick }
    public enum SelectType { Single, SingleAutoDrag }
    public enum NodeStyle { Default, Standard, CheckBox, Synchronized }
    public enum ShowExpansionIndicator { Default, Always, CheckOnExpand = 4 }
    public enum CellClickAction { ActivateCell, RowSelect, SelectNodeOnly }
    public enum SortType { Ascending, Descending }
    public enum NodePosition { Last, Next, Previous }
    public enum TipStyleCell { ToolTip }
    public enum TabNavigation { NextCell }
    public enum NodeDoubleClickAction { ToggleExpansion }
    public enum AutoFitColumns { None, ResizeAllColumns }
    public enum AllowAutoDragExpand { OnDragEnter }
    public enum ExpandAllType { Always, OnlyNodesWithChildren }
    public enum Nullable { Nothing, EmptyString }
}
