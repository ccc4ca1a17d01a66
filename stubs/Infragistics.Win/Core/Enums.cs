// Stands in for the enumerations of Infragistics.Win (core) and Infragistics.Win.Layout that the programs set.
namespace Infragistics.Win
{
    public enum DefaultableBoolean { Default, True, False }
    public enum Alpha { Default, UseAlphaLevel, Opaque, Transparent }
    public enum AutoCompleteMode { Default, None, Append, Suggest, SuggestAppend }
    public enum CheckStyle { None, CheckBox }
    public enum DropDownResizeHandleStyle { Default, None, DiagonalResize }
    public enum DropDownStyle { Default, DropDown, DropDownList }
    public enum EditCheckStyle { Default, Button, CheckBox }
    public enum EditorWithComboValueSource { Default, SelectedItem, CheckedItems }
    public enum EmbeddableElementDisplayStyle { Default, Standard, StandardAdjacent, FlatStyle, Office2007, Office2010, Office2013, VisualStudio2005 }
    public enum GradientAlignment { Default, Element, Client, Container, Form }
    public enum GradientStyle { Default, None, Vertical, Horizontal, BackwardDiagonal, ForwardDiagonal, Elliptical, Rectangular, Circular, GlassTop20, GlassTop37, GlassTop50, GlassBottom20, GlassBottom37, GlassBottom50, VerticalBump, HorizontalBump }
    public enum HAlign { Default, Left, Center, Right }
    public enum VAlign { Default, Top, Middle, Bottom }
    public enum HeaderStyle { Default, Standard, XPThemed, WindowsXPCommand, WindowsVista }
    public enum SaveSettingsFormat { Default, Binary, Xml }
    public enum TextRenderingMode { Default, GDI, GDIPlus }
    public enum TextTrimming { Default, None, Character, Word, EllipsisCharacter }
    public enum ToolTipDisplayStyle { Default, Standard, BalloonTip, BoldText, WithImage, Office2007, Office2010, Office2013, WindowsVista, MicrosoftOffice }
    public enum ToolTipImage { Default, None, Error, Info, Warning, Custom }
    public enum ToolTipTextStyle { Default, Raw, Formatted, Themed }
    public enum UIElementBorderStyle { Default, None, Dotted, Dashed, Solid, Inset, Raised, InsetSoft, RaisedSoft, Etched, Rounded1, Rounded1Etched, Rounded2, Rounded3, Rounded4, Rounded4Thick, TwoColor, WindowsVista, Rounded4Solid, SolidBackground, ThemedNonClient }
    public enum UIElementButtonStyle { Default, Borderless, Button, Button3D, Flat, Popup, ScenicRibbonButton, Office2010SplitButtonMenuArea }
    public enum ValueListDisplayStyle { Default, DisplayText, DisplayTextAndPicture, DisplayTextOnly, Picture, DataValue }
    public enum ValueListSortStyle { None, Ascending, Descending }
    public enum ConditionOperator { Equals, NotEquals, LessThan, LessThanOrEqualTo, GreaterThan, GreaterThanOrEqualTo, IsNull, IsNotNull, IsNullOrEmpty, Contains, DoesNotContain, StartsWith, EndsWith, Is2 }
}

namespace Infragistics.Win.Layout
{
    public enum GridBagLayoutAllowMoving { Default, None, AllowAll, AllowWithinGroup }
    public enum DefaultableFlowLayoutAlignment { Default, Near, Center }
}
