namespace Infragistics.Win.Description
{
	/// <summary>
	/// Class representing metadata for the type ScaleLegend
	/// </summary>
	[Infragistics.Portable.Runtime.DontObfuscateAttribute]
	public class ScaleLegendDescriptionModule
	{
		/// <summary>
		/// Registers ScaleLegend's metadata only.
		/// </summary>
		public static void Register(TypeDescriptionContext context)
		{
			ScaleLegendDescriptionMetadata.Register(context);
		}
	}
}
