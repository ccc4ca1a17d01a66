using Infragistics.Portable.Runtime;
using Infragistics.Win.Description;

namespace Infragistics.Win.Description
{
	/// <summary>
	/// The WebToastDescriptionModule class.
	/// </summary>
	[DontObfuscate]
	public class WebToastDescriptionModule
	{
		/// <summary>
		/// Registers metadata for types defined in the WebToastDescriptionModule assembly.
		/// </summary>
		public static void Register(TypeDescriptionContext context)
		{
			// The base alert-like module is registered before the toast, whose metadata already
			// holds the base entries copied in FillMetadata.
			WebBaseAlertLikeDescriptionModule.Register(context);
			WebToastDescriptionMetadata.Register(context);
		}
	}
}

// OBFUSCATION SHIELD: This gets read by the weavers and needs to be preserved from any sort of obfuscation.
// "<Protectors><Protector Name=\"WebToastDescriptionModule\">WebToastDescriptionModule</Protector></Protectors>"
