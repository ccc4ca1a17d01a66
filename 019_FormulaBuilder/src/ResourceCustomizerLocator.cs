using Infragistics.Shared;

/// <summary>
/// Resource Customizer class.  Use this class to access the ResourceCustomizer for setting customized resources and creating localized builds. 
/// </summary>
class ResourceCustomizerLocator
{
    /// <summary>
    /// One shared instance, created once per application domain, serves every lookup of customized
    /// text.
    /// </summary>
    internal static readonly ResourceCustomizer Customizer = new ResourceCustomizer();
}
