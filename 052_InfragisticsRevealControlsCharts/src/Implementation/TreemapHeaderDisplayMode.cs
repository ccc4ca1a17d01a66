using Infragistics.Shared; 

namespace Infragistics.Reveal.Controls.Charts.Implementation
{ 
/// <summary> 
/// An enum listing the available <see cref="TreemapHeaderDisplayMode"/> values for use internally. This enum is for
/// reference/use only and cannot be altered. 
/// </summary> 
[System.Runtime.CompilerServices.WidgetAttribute]
[System.Runtime.CompilerServices.JAVADontHideAttribute]
internal enum TreemapHeaderDisplayMode 
{ 
	/// <summary> 
	/// Headers displayed based on the other settings. 
	/// </summary> 
	Auto = 0, 
	/// <summary> 
	/// Always show the headers. 
	/// </summary> 
	Header = 1, 
	/// <summary> 
	/// Overlay the headers over the top of the content instead of allocating space for them. 
	/// </summary> 
	Overlay = 2 
} 
}
