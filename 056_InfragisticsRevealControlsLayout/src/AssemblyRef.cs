/// <summary>
/// Holds the assembly name, product name and base description as constant strings for assembly
/// metadata.
/// </summary>
internal class AssemblyRef
{
    internal const string AssemblyName = "Reveal.UI.Controls.Layouts";
    internal const string AssemblyProduct = "Infragistics Ultimate";
    internal const string AssemblyDescriptionBase = "Layout related components for WPF";
}
