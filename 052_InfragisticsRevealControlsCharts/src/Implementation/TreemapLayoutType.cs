using Infragistics.Shared; 

namespace Infragistics.Reveal.Controls.Charts.Implementation
{ 
/// <summary> 
/// An enum listing the available <see cref="TreemapLayoutType"/> values for use internally. This enum is for
/// reference/use only and cannot be altered. 
/// </summary> 
[System.Runtime.CompilerServices.WidgetAttribute]
[System.Runtime.CompilerServices.JAVADontHideAttribute]
internal enum TreemapLayoutType 
{ 
	/// <summary> 
	/// Uses a layout algorithm that places each node as a square. 
	/// </summary> 
	Squarified = 0, 
	/// <summary> 
	/// Uses a layout algorithm that places each node as a long thin rectangle. 
	/// </summary> 
	SliceAndDice = 1, 
	/// <summary> 
	/// Uses a layout algorithm that places each node as a combination of the squarified and slice and dice algorithms. 
	/// </summary> 
	Stripped = 2 
} 
}
