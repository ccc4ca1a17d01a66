using Infragistics.Shared; // imports for javascript ide 
using System; // imports for javascript ide 
using System.Collections.Generic; // imports for javascript ide 
using System.ComponentModel; // imports for javascript ide 
using System.Runtime.CompilerServices;
namespace Infragistics.Reveal.Controls.Charts{

/// <summary>
/// An enum listing the available values of tree map highlighting modes.
/// </summary>
[JAVADontHideAttribute]
[SwiftWidgetAttribute]
[XamWidgetAttribute]
[UwpWidgetAttribute]
[WFWidgetAttribute]
public enum TreemapHighlightingMode
{
	
	/// <summary>
	/// Highlighting mode is determined based on other settings.
	/// </summary>
	Auto = 0,

	/// <summary>
	/// No visual change will occur for highlighted nodes.
	/// </summary>
	None = 1,

	/// <summary>
	/// Highlighted nodes will be placed over un-highlighted nodes and emphasized visually.
	/// </summary>
	Brighten = 2,

	/// <summary>
	/// Un-highlighted nodes will have reduced opacity.
	/// </summary>
	FadeOthers = 3

}

/// <summary>
/// An enum listing the available values of tree map value mapping modes.
/// </summary>
public enum TreemapValueMappingMode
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

/// <summary>
/// An enum listing the available values of tree map orientation.
/// </summary>
public enum TreemapOrientation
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

/// <summary>
/// An enum listing the available values of tree map layout type.
/// </summary>
public enum TreemapLayoutType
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

/// <summary>
/// An enum listing the available values of tree map header display mode.
/// </summary>
public enum TreemapHeaderDisplayMode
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

/// <summary>
/// An enum listing the available values of tree map label horizontal fit mode.
/// </summary>
public enum TreemapLabelHorizontalFitMode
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

/// <summary>
/// An enum listing the available values of tree map label vertical fit mode.
/// </summary>
public enum TreemapLabelVerticalFitMode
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

/// <summary>
/// An enum listing the available values of tree map highlighted value display mode.
/// </summary>
public enum TreemapHighlightedValueDisplayMode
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

/// <summary>
/// An enum listing the available values of tree map fill scale mode.
/// </summary>
public enum TreemapFillScaleMode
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

/// <summary>
/// An enum listing the available values of tree map node style mapping target type.
/// </summary>
public enum TreemapNodeStyleMappingTargetType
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
	Child = 2,

	/// <summary>
	/// The style mapping will apply to the labels.
	/// </summary>
	Label = 3

}
 /// <summary>
/// A delegate representing the TreemapNodePointerEventHandler class.
/// </summary>
public delegate void TreemapNodePointerEventHandler(object sender, TreemapNodePointerEventArgs args);
 /// <summary>
/// A delegate representing the TreemapNodeStylingEventHandler class.
/// </summary>
public delegate void TreemapNodeStylingEventHandler(object sender, TreemapNodeStylingEventArgs args);
}
