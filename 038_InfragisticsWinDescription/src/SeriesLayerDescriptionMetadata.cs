/*
 * Registers SeriesLayer and, on the marking pass for a context, the overlay type its collection
 * holds. The shared static map is filled once and reused for every later context.
 */
namespace Infragistics.Win.Description
{
	public class SeriesLayerDescriptionMetadata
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
			// Reached only when HasMetadata returned false, after MarkSeen, so the overlay type is
			// registered only on that path.
			SeriesLayerPropertyOverlayDescriptionMetadata.Register(context);
		}

		internal static void FillMetadata(global::System.Collections.Generic.Dictionary<string, string> metadata)
		{
			metadata["ZIndex"] = "Number:double";
			// Describes PropertyOverlays as a collection whose elements are
			// SeriesLayerPropertyOverlay.
			metadata["PropertyOverlays"] = "Collection:SeriesLayerPropertyOverlay:SeriesLayerPropertyOverlayCollection:SeriesLayerPropertyOverlay";
		}

		public static void Register(TypeDescriptionContext context)
		{
			EnsureMetadata(context);
			context.RegisterDescriptionConstructor("SeriesLayer", () => new SeriesLayerDescription());
			context.Register("SeriesLayer", _metadata);
		}
	}
}
