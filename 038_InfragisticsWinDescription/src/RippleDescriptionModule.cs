namespace Infragistics.Win.Description
{
	/// <summary>
	/// Module for type descriptions related to the Ripple actor
	/// </summary>
	[Infragistics.Portable.Runtime.DontObfuscateAttribute]
	public class RippleDescriptionModule
	{
		/// <summary>
		/// Ripple has no dependent types, so only its own metadata is registered.
		/// </summary>
		public static void Register(TypeDescriptionContext context)
		{
			RippleDescriptionMetadata.Register(context);
		}
	}
}
