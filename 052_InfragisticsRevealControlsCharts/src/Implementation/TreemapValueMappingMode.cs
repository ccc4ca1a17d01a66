using Infragistics.Shared; 

namespace Infragistics.Reveal.Controls.Charts.Implementation
{ 
/// <summary> 
/// An enum listing the available <see cref="TreemapValueMappingMode"/> values for use internally. This enum is for
/// reference/use only and cannot be altered. 
/// </summary> 
[System.Runtime.CompilerServices.WidgetAttribute]
[System.Runtime.CompilerServices.JAVADontHideAttribute]
internal enum TreemapValueMappingMode 
{ 
	/// <summary> 
	/// The values include all descendant nodes. 
	/// </summary> 
	Sum = 0, 
	/// <summary> 
	/// The values come from the node itself and do not include descendants. 
	/// </summary> 
	Value = 1, 
	/// <summary> 
	/// The values can be mapped to something other than the node values. 
	/// </summary> 
	CustomValue = 2 
} 
}
