namespace Infragistics.Win.Description
{
	/// <summary>
	/// Module for type descriptions related to the RadialGaugeCore
	/// </summary>
	[Infragistics.Portable.Runtime.DontObfuscateAttribute]
	public class RadialGaugeCoreDescriptionModule
	{
		/// <summary>
		/// Registers the gauge itself, then its range type and number formats, so all the types a
		/// gauge refers to are known.
		/// </summary>
		public static void Register(TypeDescriptionContext context)
		{
			RadialGaugeDescriptionMetadata.Register(context);
			RadialGaugeRangeDescriptionModule.Register(context);
			NumberFormatSpecifierDescriptionModule.Register(context);
		}
	}
}
