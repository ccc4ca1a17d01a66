/*
 * Registers SeriesViewerManipulationEventArgs with its constructor and a metadata map held in a
 * static field, filled on first use and marked seen on the context when the context lacks it.
 */
namespace Infragistics.Win.Description
{
	public class SeriesViewerManipulationEventArgsDescriptionMetadata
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
			// Keys match the names the description's setters pass to MarkDirty.
			metadata["IsZoomPan"] = "Boolean";
			metadata["IsDragZoom"] = "Boolean";
		}

		public static void Register(TypeDescriptionContext context)
		{
			EnsureMetadata(context);
			context.RegisterDescriptionConstructor("SeriesViewerManipulationEventArgs", () => new SeriesViewerManipulationEventArgsDescription());
			context.Register("SeriesViewerManipulationEventArgs", _metadata);
		}
	}
}
