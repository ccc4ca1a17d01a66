/*
 * Registers SelectAllCheckboxChangedEventArgs. EnsureMetadata fills the shared static map once and
 * marks it seen on the context when absent, and Register adds the constructor and the map under
 * the same type key the description class returns.
 */
namespace Infragistics.Win.Description
{
	public class SelectAllCheckboxChangedEventArgsDescriptionMetadata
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
			// Key matches the name the IsChecked setter passes to MarkDirty.
			metadata["IsChecked"] = "Boolean";
		}

		public static void Register(TypeDescriptionContext context)
		{
			EnsureMetadata(context);
			context.RegisterDescriptionConstructor("SelectAllCheckboxChangedEventArgs", () => new SelectAllCheckboxChangedEventArgsDescription());
			context.Register("SelectAllCheckboxChangedEventArgs", _metadata);
		}
	}
}
