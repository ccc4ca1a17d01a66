// Stand-in for the enums of Infragistics.Win.UltraWinToolbars that the designers set.
namespace Infragistics.Win.UltraWinToolbars
{
    public enum DockedPosition { Left, Right, Top, Bottom }
    public enum ToolDisplayStyle { Default, DefaultForToolType, ImageOnlyOnToolbars, ImageAndText, TextOnlyAlways }
    public enum RibbonToolSize { Default, ImageOnly, Normal, Large }
    public enum MenuAnimationStyle { SystemDefault, None, Random, Unfold, Slide, Fade, Roll, GlideDown, System, ScrollDown }
    public enum RuntimeCustomizationOptions { None = 0 }
    public enum ToolbarStyle { Default, Office2000, OfficeXP, Office2003, VisualStudio2005, Office2007, Office2010, Office2013, WindowsVista, ScenicRibbon, RibbonWithStatusBar }
    public enum MenuMergeType { Default, Add, Replace, MergeItems, Remove, Merge }
    public enum FileMenuStyle { Default, None, ApplicationMenu, ApplicationMenu2010, Office2007 }
    public enum RibbonGroupLayoutAlignment { Default, Near, Center, Far, StartToFill }
    public enum RibbonGroupToolLayoutDirection { Default, Vertical, Horizontal, TopToBottom }
    public enum GrabHandleStyle { Default, None, Standard, Office2000, Office2003, VisualStudio2005, Hidden }
    public enum VerticalDisplayStyle { Default, Rotate, Stack, Hide, Text }
    public enum ToolSortingPrecedence { Default, Key, Caption, Position }
    public enum RibbonDisplayMode { Default, Normal, Minimized, MinimizedOnHover }
    public enum MiniToolbarAutoShow { Default, None }
    public enum Office2007UICompatibility { Default, False, True }
    public enum ToolTipDisplayStyle { Default, Standard, Formatted }
}
