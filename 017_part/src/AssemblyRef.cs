/// <summary>
/// Holds internal compile-time constant strings naming an assembly, its product and base
/// description.
/// </summary>
internal class AssemblyRef {
  internal const string AssemblyName = "InfragisticsWPF4.DragDrop.v23.2";
  internal const string AssemblyProduct = "Infragistics Ultimate";
  internal const string AssemblyDescriptionBase = "DragDrop Library for WPF";
}
