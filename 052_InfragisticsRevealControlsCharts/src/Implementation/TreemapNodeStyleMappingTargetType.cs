using Infragistics.Shared; 

namespace Infragistics.Reveal.Controls.Charts.Implementation
{ 
/// <summary> 
/// An enum listing the available <see cref="TreemapNodeStyleMappingTargetType"/> values for use internally. This enum is for
/// reference/use only and cannot be altered. 
/// </summary> 
[System.Runtime.CompilerServices.WidgetAttribute]
[System.Runtime.CompilerServices.JAVADontHideAttribute]
internal enum TreemapNodeStyleMappingTargetType 
{ 
	/// <summary> 
	/// The style mapping will apply to all nodes. 
	/// </summary> 
	All = 0, 
	/// <summary> 
	/// The style mapping will apply to the parent nodes only. 
	/// </summary> 
	Parent = 1, 
	/// <summary> 
	/// The style mapping will apply to the child nodes only. 
	/// </summary> 
	Child = 2 
} 
}
