using Infragistics.Shared; 

namespace Infragistics.Reveal.Controls.Charts.Implementation
{ 
/// <summary> 
/// An enum listing the available <see cref="TreemapOrientation"/> values for use internally. This enum is for
/// reference/use only and cannot be altered. 
/// </summary> 
[System.Runtime.CompilerServices.WidgetAttribute]
[System.Runtime.CompilerServices.JAVADontHideAttribute]
internal enum TreemapOrientation 
{ 
	/// <summary> 
	/// Nodes will be displayed in rows horizontally. 
	/// </summary> 
	Horizontal = 0, 
	/// <summary> 
	/// Nodes will be displayed in columns vertically. 
	/// </summary> 
	Vertical = 1 
} 
}
