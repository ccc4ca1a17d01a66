/*
 * Supplies the metadata map and factory for the Q3Expression description type. Register calls
 * EnsureMetadata, which builds the static dictionary on first use from the wrapper-expression
 * entries alone, then marks it seen on the context unless the context already has it. Register
 * then adds a constructor and the map under "Q3Expression".
 */
namespace Infragistics.Win.Description
{
	public class Q3ExpressionDescriptionMetadata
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
			WrapperExpressionDescriptionMetadata.FillMetadata(metadata);
		}

		public static void Register(TypeDescriptionContext context)
		{
			EnsureMetadata(context);
			context.RegisterDescriptionConstructor("Q3Expression", () => new Q3ExpressionDescription());
			context.Register("Q3Expression", _metadata);
		}
	}
}
