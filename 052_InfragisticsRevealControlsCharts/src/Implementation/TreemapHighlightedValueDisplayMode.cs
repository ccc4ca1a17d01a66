using Infragistics.Shared; 

namespace Infragistics.Reveal.Controls.Charts.Implementation
{ 
/// <summary> 
/// An enum listing the available <see cref="TreemapHighlightedValueDisplayMode"/> values for use internally. This enum is for
/// reference/use only and cannot be altered. 
/// </summary> 
[System.Runtime.CompilerServices.WidgetAttribute]
[System.Runtime.CompilerServices.JAVADontHideAttribute]
internal enum TreemapHighlightedValueDisplayMode 
{ 
	/// <summary> 
	/// Borders around highlighted items and their sibling items are displayed automatically. 
	/// </summary> 
	Auto = 0, 
	/// <summary> 
	/// Overlay rectangle is placed over highlighted items. 
	/// </summary> 
	Overlay = 1, 
	/// <summary> 
	/// Highlighting is not displayed. 
	/// </summary> 
	Hidden = 2 
} 
}
