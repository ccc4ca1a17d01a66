/*
 * Holds one shared ResourceCustomizer, created when the class is first used.
 */
using Infragistics.Shared;

internal class ResourceCustomizerLocator
{
	internal static readonly ResourceCustomizer Customizer = new ResourceCustomizer();
}
