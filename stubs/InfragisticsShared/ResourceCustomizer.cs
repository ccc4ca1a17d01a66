// Stand-in for Infragistics.Shared.ResourceCustomizer: the vendor assemblies' locators only create one.
namespace Infragistics.Shared
{
    public class ResourceCustomizer
    {
    }
}
