using Infragistics.Shared; 

namespace Infragistics.Reveal.Controls.Charts.Implementation
{ 
/// <summary> 
/// An enum listing the available <see cref="TreemapLabelHorizontalFitMode"/> values for use internally. This enum is for
/// reference/use only and cannot be altered. 
/// </summary> 
[System.Runtime.CompilerServices.WidgetAttribute]
[System.Runtime.CompilerServices.JAVADontHideAttribute]
internal enum TreemapLabelHorizontalFitMode 
{ 
	/// <summary> 
	/// Text will wrap to fit the node or digress to the ellipsis behavior. 
	/// </summary> 
	Auto = 0, 
	/// <summary> 
	/// Text will be fully displayed and will overflow its node's boundaries until a sibling occupies space. 
	/// </summary> 
	Ellipsis = 1, 
	/// <summary> 
	/// Text that does not fit in the labels node will not be displayed. 
	/// </summary> 
	Hide = 2 
} 
}
