namespace Infragistics.Reveal.Controls.Charts.Implementation
{ 
/// <summary> 
/// A delegate used internally for styling events raised for treemap nodes. 
/// </summary> 
[System.Runtime.CompilerServices.JAVADontHideAttribute]
[System.Runtime.CompilerServices.WidgetAttribute]
internal delegate void TreemapNodeStylingEventHandler(object sender, TreemapNodeStylingEventArgs args); 
}
