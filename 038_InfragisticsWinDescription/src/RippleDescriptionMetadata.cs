/*
 * Registers the Ripple description type together with a map from its property names to type
 * strings. The map is built once into the shared static field and reused for each context;
 * EnsureMetadata marks it seen when the context lacks it, and Register then adds the
 * RippleDescription constructor and the map under "Ripple".
 */
namespace Infragistics.Win.Description
{
	public class RippleDescriptionMetadata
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
			// This key is not a RippleDescription property, unlike the nine keys that follow.
			metadata["__qualifiedNameTS"] = "String:XRipple";
			metadata["EventSourceRef"] = "(w:EventSource,wf:EventSource)DataRef";
			metadata["RippleColor"] = "Brush";
			metadata["HoverColor"] = "Brush";
			metadata["ActualHoverColor"] = "Brush";
			metadata["ActualRippleColor"] = "Brush";
			metadata["RippleDuration"] = "Number:double";
			metadata["IsDisabled"] = "Boolean";
			metadata["IsCentered"] = "Boolean";
			metadata["IsHoverEnabled"] = "Boolean";
		}

		public static void Register(TypeDescriptionContext context)
		{
			EnsureMetadata(context);
			context.RegisterDescriptionConstructor("Ripple", () => new RippleDescription());
			context.Register("Ripple", _metadata);
		}
	}
}
