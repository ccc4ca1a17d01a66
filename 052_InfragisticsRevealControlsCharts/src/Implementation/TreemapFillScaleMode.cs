using Infragistics.Shared; 

namespace Infragistics.Reveal.Controls.Charts.Implementation
{ 
/// <summary> 
/// An enum listing the available <see cref="TreemapFillScaleMode"/> values for use internally. This enum is for
/// reference/use only and cannot be altered. 
/// </summary> 
[System.Runtime.CompilerServices.WidgetAttribute]
[System.Runtime.CompilerServices.JAVADontHideAttribute]
internal enum TreemapFillScaleMode 
{ 
	/// <summary> 
	/// Color of nodes is scaled by comparing node total to sum of all values of all visible node siblings. 
	/// </summary> 
	Sum = 0, 
	/// <summary> 
	/// Color of nodes is scaled by comparing node total to sum of all values of all visible nodes in the entire data. 
	/// </summary> 
	GlobalSum = 1, 
	/// <summary> 
	/// Color of nodes are scaled by comparing node value to the values of all visible node siblings. 
	/// </summary> 
	Value = 2, 
	/// <summary> 
	/// Color of nodes are scaled by comparing node value to the values of all visible nodes in the entire data.
	/// </summary> 
	GlobalValue = 3 
} 
}
