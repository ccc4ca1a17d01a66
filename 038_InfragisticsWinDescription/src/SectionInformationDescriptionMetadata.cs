/*
 * Registers SectionInformation with a constructor for SectionInformationDescription and a lazily
 * built, shared metadata map; EnsureMetadata marks the map seen on the context unless the context
 * already has it.
 */
namespace Infragistics.Win.Description
{
	public class SectionInformationDescriptionMetadata
	{
		private static global::System.Collections.Generic.Dictionary<string, string> _metadata;

		private static void EnsureMetadata(TypeDescriptionContext context)
		{
			if (_metadata == null)
			{
				_metadata = new global::System.Collections.Generic.Dictionary<string, string>();
				FillMetadata(_metadata);
			}
			if (context.HasMetadata(_metadata))
			{
				return;
			}
			context.MarkSeen(_metadata);
		}

		internal static void FillMetadata(global::System.Collections.Generic.Dictionary<string, string> metadata)
		{
			// The only entry names the static __marshalByValue flag on
			// SectionInformationDescription, which has no instance properties.
			metadata["__marshalByValue"] = "Boolean";
		}

		public static void Register(TypeDescriptionContext context)
		{
			EnsureMetadata(context);
			context.RegisterDescriptionConstructor("SectionInformation", () => new SectionInformationDescription());
			context.Register("SectionInformation", _metadata);
		}
	}
}
