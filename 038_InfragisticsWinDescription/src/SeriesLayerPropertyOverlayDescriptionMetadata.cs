/*
 * Registers SeriesLayerPropertyOverlay with a shared, lazily built map of property names to type
 * strings. When the context does not already have the map, EnsureMetadata marks it seen and then
 * registers the PropertyUpdatedEventArgs and overlay ValueResolvingEventArgs description types.
 */
namespace Infragistics.Win.Description
{
	public class SeriesLayerPropertyOverlayDescriptionMetadata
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
			// Skipped when HasMetadata returned true above, so these nested registrations run only
			// on the marking path.
			PropertyUpdatedEventArgsDescriptionMetadata.Register(context);
			SeriesLayerPropertyOverlayValueResolvingEventArgsDescriptionMetadata.Register(context);
		}

		internal static void FillMetadata(global::System.Collections.Generic.Dictionary<string, string> metadata)
		{
			metadata["IsSourceOverlay"] = "Boolean";
			metadata["IsAlwaysApplied"] = "Boolean";
			metadata["PropertyName"] = "String";
			metadata["CurrentValuePropertyName"] = "String";
			metadata["ValueRef"] = "(w:Value,wf:Value)DataRef";
			// Each EventRef string ends with the property's ClientName minus its Ref suffix, for
			// example propertyUpdatedRef gives propertyUpdated.
			metadata["PropertyUpdatedRef"] = "EventRef::propertyUpdated";
			metadata["ValueResolvingRef"] = "EventRef::valueResolving";
		}

		public static void Register(TypeDescriptionContext context)
		{
			EnsureMetadata(context);
			context.RegisterDescriptionConstructor("SeriesLayerPropertyOverlay", () => new SeriesLayerPropertyOverlayDescription());
			context.Register("SeriesLayerPropertyOverlay", _metadata);
		}
	}
}
