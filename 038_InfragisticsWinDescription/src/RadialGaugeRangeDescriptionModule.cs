namespace Infragistics.Win.Description
{
	/// <summary>
	/// Module for type descriptions related to the RadialGaugeRange
	/// </summary>
	[Infragistics.Portable.Runtime.DontObfuscateAttribute]
	public class RadialGaugeRangeDescriptionModule
	{
		/// <summary>
		/// Only the range metadata is registered; its Register already guards against a repeat.
		/// </summary>
		public static void Register(TypeDescriptionContext context)
		{
			RadialGaugeRangeDescriptionMetadata.Register(context);
		}
	}
}
