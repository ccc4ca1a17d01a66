namespace Infragistics.Reveal.Controls.Charts.Implementation
{ 
/// <summary> 
/// A delegate used internally for pointer events raised on treemap nodes. 
/// </summary> 
[System.Runtime.CompilerServices.JAVADontHideAttribute]
[System.Runtime.CompilerServices.WidgetAttribute]
internal delegate void TreemapNodePointerEventHandler(object sender, TreemapNodePointerEventArgs args); 
}
