/*
 * Supplies the metadata map and factory for the Q4Expression description type. Register calls
 * EnsureMetadata, which fills the shared static dictionary once, copying only the
 * wrapper-expression entries, and marks it seen on the context when the context lacks it. Register
 * then adds the constructor and map under "Q4Expression".
 */
namespace Infragistics.Win.Description
{
	public class Q4ExpressionDescriptionMetadata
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
			context.RegisterDescriptionConstructor("Q4Expression", () => new Q4ExpressionDescription());
			context.Register("Q4Expression", _metadata);
		}
	}
}
