using System.Runtime.Versioning;
using Infragistics.Portable.Runtime;
using RuntimeServices = Infragistics.Portable.RuntimeServices;

namespace Infragistics.Win.Description
{
	/// <summary>
	/// An internal class that registers the corresponding description module.
	/// </summary>
	[DontObfuscate]
	public class WebTreeItemDescriptionModule
	{
		/// <summary>
		/// Registers the description module in the specified context.
		/// </summary>
		/// <param name="context">The current type description context that the metadata is being sent to.</param>
		public static void Register(TypeDescriptionContext context)
		{
			// The module only forwards to the item metadata; everything the item type depends on
			// comes in through that call.
			WebTreeItemDescriptionMetadata.Register(context);
		}
	}
}
