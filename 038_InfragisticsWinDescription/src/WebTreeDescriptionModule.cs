using System.Runtime.Versioning;
using Infragistics.Portable.Runtime;
using RuntimeServices = Infragistics.Portable.RuntimeServices;

namespace Infragistics.Win.Description
{
	/// <summary>
	/// An internal class that registers the corresponding description module.
	/// </summary>
	[DontObfuscate]
	public class WebTreeDescriptionModule
	{
		/// <summary>
		/// Registers the description module in the specified context.
		/// </summary>
		/// <param name="context">The current type description context that the metadata is being sent to.</param>
		public static void Register(TypeDescriptionContext context)
		{
			// Each call is guarded by its context's seen-check, so overlapping dependencies among
			// these four are registered once.
			WebTreeItemDescriptionModule.Register(context);
			WebTreeSelectionChangeEventArgsDescriptionMetadata.Register(context);
			WebTreeItemComponentEventArgsDescriptionMetadata.Register(context);
			WebTreeDescriptionMetadata.Register(context);
		}
	}
}
