/*
 * Registers SelectedValueChangedEventArgs with its constructor and a metadata map that is filled
 * once into the shared static field and marked seen on the context whenever the context lacks it.
 */
namespace Infragistics.Win.Description
{
	public class SelectedValueChangedEventArgsDescriptionMetadata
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
			// Both DateTime properties are described with the type string "Date".
			metadata["OldValue"] = "Date";
			metadata["NewValue"] = "Date";
		}

		public static void Register(TypeDescriptionContext context)
		{
			EnsureMetadata(context);
			context.RegisterDescriptionConstructor("SelectedValueChangedEventArgs", () => new SelectedValueChangedEventArgsDescription());
			context.Register("SelectedValueChangedEventArgs", _metadata);
		}
	}
}
