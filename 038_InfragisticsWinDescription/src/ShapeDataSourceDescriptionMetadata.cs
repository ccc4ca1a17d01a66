/*
 * Registers ShapeDataSource with a shared, lazily filled metadata map. On the marking pass for a
 * context EnsureMetadata marks the map seen and then registers the AsyncCompletedEventArgs and
 * ShapeFilterRecordEventArgs description types.
 */
namespace Infragistics.Win.Description
{
	public class ShapeDataSourceDescriptionMetadata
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
			// Skipped whenever HasMetadata returned true, so the nested types are registered only
			// on the marking path.
			AsyncCompletedEventArgsDescriptionMetadata.Register(context);
			ShapeFilterRecordEventArgsDescriptionMetadata.Register(context);
		}

		internal static void FillMetadata(global::System.Collections.Generic.Dictionary<string, string> metadata)
		{
			// Both rectangle properties use the "Rect" type string.
			metadata["WorldRect"] = "Rect";
			metadata["ComputedWorldRect"] = "Rect";
			metadata["DeferImportCompleted"] = "Boolean";
			metadata["ShapefileSource"] = "String";
			metadata["DatabaseSource"] = "String";
			// Each EventRef string ends with the property's ClientName minus its Ref suffix.
			metadata["ImportPendingRef"] = "EventRef::importPending";
			metadata["ImportCompletedRef"] = "EventRef::importCompleted";
			metadata["FilterRef"] = "EventRef::filter";
		}

		public static void Register(TypeDescriptionContext context)
		{
			EnsureMetadata(context);
			context.RegisterDescriptionConstructor("ShapeDataSource", () => new ShapeDataSourceDescription());
			context.Register("ShapeDataSource", _metadata);
		}
	}
}
