/*
 * Registers SeriesLayerPropertyOverlayValueResolvingEventArgs, which
 * SeriesLayerPropertyOverlayDescriptionMetadata also triggers from its own EnsureMetadata. The map
 * is built once into the static field and marked seen on the context when the context lacks it.
 */
namespace Infragistics.Win.Description
{
	public class SeriesLayerPropertyOverlayValueResolvingEventArgsDescriptionMetadata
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
			// Same DataRef type string as the overlay's own ValueRef entry, and the key matches
			// the description's MarkDirty name.
			metadata["ValueRef"] = "(w:Value,wf:Value)DataRef";
		}

		public static void Register(TypeDescriptionContext context)
		{
			EnsureMetadata(context);
			context.RegisterDescriptionConstructor("SeriesLayerPropertyOverlayValueResolvingEventArgs", () => new SeriesLayerPropertyOverlayValueResolvingEventArgsDescription());
			context.Register("SeriesLayerPropertyOverlayValueResolvingEventArgs", _metadata);
		}
	}
}
