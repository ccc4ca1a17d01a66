using Infragistics.Shared; 

namespace Infragistics.Reveal.Controls.Charts.Implementation
{ 
/// <summary> 
/// An enum listing the available <see cref="TreemapLabelVerticalFitMode"/> values for use internally. This enum is for
/// reference/use only and cannot be altered. 
/// </summary> 
[System.Runtime.CompilerServices.WidgetAttribute]
[System.Runtime.CompilerServices.JAVADontHideAttribute]
internal enum TreemapLabelVerticalFitMode 
{ 
	/// <summary> 
	/// Text will display above, below, or overlay the node without overlapping siblings. 
	/// </summary> 
	Auto = 0, 
	/// <summary> 
	/// Text will be displayed as a vertical overlay over the node and potentially over other sibling nodes. 
	/// </summary> 
	Show = 1, 
	/// <summary> 
	/// Text that does not fit vertically in node will not be displayed. 
	/// </summary> 
	Hide = 2 
} 
}
