using Infragistics.Portable.Runtime;
using Infragistics.Win.Description;

namespace Infragistics.Win.Description
{
	/// <summary>
	/// The WebTextareaDescriptionModule class.
	/// </summary>
	[DontObfuscate]
	public class WebTextareaDescriptionModule
	{
		/// <summary>
		/// Registers metadata for types defined in the WebTextareaDescriptionModule assembly.
		/// </summary>
		public static void Register(TypeDescriptionContext context)
		{
			// Only the textarea metadata is registered here; its event-argument dependencies are
			// registered from inside WebTextareaDescriptionMetadata.
			WebTextareaDescriptionMetadata.Register(context);
		}
	}
}

// OBFUSCATION SHIELD: This gets read by the weavers and needs to be preserved from any sort of obfuscation.
// "<Protectors><Protector Name=\"WebTextareaDescriptionModule\">WebTextareaDescriptionModule</Protector></Protectors>"
