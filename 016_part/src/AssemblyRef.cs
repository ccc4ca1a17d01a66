/// <summary>
/// Holds compile-time string constants naming an assembly, its product and description, a related
/// map assembly, and a strong-name suffix; being const, they can be used in attribute arguments.
/// </summary>
internal class AssemblyRef
{
    internal const string AssemblyName = "InfragisticsWPF4.Controls.Navigation.XamZoomSlider.v22.2";
    internal const string AssemblyProduct = "Infragistics Ultimate";
    internal const string AssemblyDescriptionBase = "Zoom Slider Component for WPF";
    /// <summary>
    /// Starts with a version segment and then a PublicKey clause, so it is appended after a bare
    /// assembly name.
    /// </summary>
    internal const string AssemblySuffixFull_SL = ".v22.2, PublicKey=002400000480000094000000060200000024000052534131000400000100010001afa6285b0af5cdd03aa2b6fdaf33fc4759cf9cd9bcf8b778ae60b9fcf71fc8126b78dbf930519614013b7999297907dd9c00bcc487a14f4c6733fe9adb96c053f005d7148f1666fcb882a0f9ba4307c85694b3322889dab357ad5cefd72ccc45e1b6973bdd2f15b2a300077b8d9de30739200887c5407c8a68c90345cbc4f1";
    internal const string XamGeographicMapAssemblyName = "InfragisticsWPF4.Controls.Maps.XamGeographicMap.v22.2";
}
