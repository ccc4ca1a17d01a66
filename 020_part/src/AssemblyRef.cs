/// <summary>
/// Holds compile-time string constants giving the assembly's name, its product and a base
/// description.
/// </summary>
internal class AssemblyRef
{
    internal const string AssemblyName = "InfragisticsWPF4.Controls.Charts.XamSurfaceChart3D.v23.2";
    internal const string AssemblyProduct = "Infragistics Ultimate";
    internal const string AssemblyDescriptionBase = "DataChart Component for WPF";
}
