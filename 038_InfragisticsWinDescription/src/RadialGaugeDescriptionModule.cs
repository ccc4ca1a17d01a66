namespace Infragistics.Win.Description
{
	/// <summary>
	/// Module for type descriptions related to the RadialGauge
	/// </summary>
	[Infragistics.Portable.Runtime.DontObfuscateAttribute]
	public class RadialGaugeDescriptionModule
	{
		/// <summary>
		/// The core gauge types are registered first, then the shared interactivity types.
		/// </summary>
		public static void Register(TypeDescriptionContext context)
		{
			RadialGaugeCoreDescriptionModule.Register(context);
			DVInteractivityDescriptionModule.Register(context);
		}
	}
}
