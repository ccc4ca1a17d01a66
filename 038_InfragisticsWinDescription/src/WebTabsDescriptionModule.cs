using Infragistics.Portable.Runtime;
using Infragistics.Win.Description;

namespace Infragistics.Win.Description
{
	/// <summary>
	/// The WebTabsDescriptionModule class.
	/// </summary>
	[DontObfuscate]
	public class WebTabsDescriptionModule
	{
		/// <summary>
		/// Registers metadata for types defined in the WebTabsDescriptionModule assembly.
		/// </summary>
		public static void Register(TypeDescriptionContext context)
		{
			// Tab, tab panel and event-argument types are registered before WebTabs itself. The
			// event arguments are also reached from WebTabsDescriptionMetadata's own
			// EnsureMetadata.
			WebTabDescriptionModule.Register(context);
			WebTabPanelDescriptionModule.Register(context);
			WebTabComponentEventArgsDescriptionMetadata.Register(context);
			WebTabsDescriptionMetadata.Register(context);
		}
	}
}

// OBFUSCATION SHIELD: This gets read by the weavers and needs to be preserved from any sort of obfuscation.
// "<Protectors><Protector Name=\"WebTabsDescriptionModule\">WebTabsDescriptionModule</Protector></Protectors>"
