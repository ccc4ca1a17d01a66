/*
 * Registers the RefreshCompletedEventArgs description type with a TypeDescriptionContext.
 * EnsureMetadata creates the shared static dictionary once and marks it seen unless the context
 * already has it, and Register then adds the constructor and the map under the same key.
 */
namespace Infragistics.Win.Description
{
	public class RefreshCompletedEventArgsDescriptionMetadata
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

		/// <summary>
		/// No entries are added, so the registered map is always empty.
		/// </summary>
		internal static void FillMetadata(global::System.Collections.Generic.Dictionary<string, string> metadata)
		{
		}

		public static void Register(TypeDescriptionContext context)
		{
			EnsureMetadata(context);
			context.RegisterDescriptionConstructor("RefreshCompletedEventArgs", () => new RefreshCompletedEventArgsDescription());
			context.Register("RefreshCompletedEventArgs", _metadata);
		}
	}
}
