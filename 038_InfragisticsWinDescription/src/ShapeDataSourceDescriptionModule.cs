namespace Infragistics.Win.Description
{
	/// <summary>
	/// Class representing metadata for the type ShapeDataSource
	/// </summary>
	[Infragistics.Portable.Runtime.DontObfuscateAttribute]
	public class ShapeDataSourceDescriptionModule
	{
		public static void Register(TypeDescriptionContext context)
		{
			// Only ShapeDataSource's metadata is registered here; its event arg types follow from
			// that.
			ShapeDataSourceDescriptionMetadata.Register(context);
		}
	}
}
