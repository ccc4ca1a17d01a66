using Infragistics.Portable.Runtime;
using Infragistics.Win.Description;

namespace Infragistics.Win.Description
{
	/// <summary>
	/// The WebToggleButtonDescriptionModule class.
	/// </summary>
	[DontObfuscate]
	public class WebToggleButtonDescriptionModule
	{
		/// <summary>
		/// Registers metadata for types defined in the WebToggleButtonDescriptionModule assembly.
		/// </summary>
		public static void Register(TypeDescriptionContext context)
		{
			// Registers only the toggle button. Its metadata registers no dependent types, so the
			// directive, options and event-argument types are not reached from here.
			WebToggleButtonDescriptionMetadata.Register(context);
		}
	}
}

// OBFUSCATION SHIELD: This gets read by the weavers and needs to be preserved from any sort of obfuscation.
// "<Protectors><Protector Name=\"WebToggleButtonDescriptionModule\">WebToggleButtonDescriptionModule</Protector></Protectors>"
