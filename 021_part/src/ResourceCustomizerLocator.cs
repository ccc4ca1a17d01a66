/*
 * Exposes one shared ResourceCustomizer, created once when the class is first initialized.
 */
using System.Resources;
using Infragistics.Shared;
class ResourceCustomizerLocator
{
	internal static readonly ResourceCustomizer Customizer = new ResourceCustomizer();
}
