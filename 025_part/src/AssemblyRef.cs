/// <summary>
/// Groups string constants giving an assembly's name, product and base description.
/// </summary>
internal class AssemblyRef {
  internal const string AssemblyName = "InfragisticsWPF4.DragDrop.v22.2";
  internal const string AssemblyProduct = "Infragistics Ultimate";
  internal const string AssemblyDescriptionBase = "DragDrop Library for WPF";
}
