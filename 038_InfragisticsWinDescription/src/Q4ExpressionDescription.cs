namespace Infragistics.Win.Description
{
	/// <summary>
	/// Class representing data model for Q4Expression
	/// </summary>
	[Infragistics.Portable.Runtime.DontHideAttribute]
	[Infragistics.Portable.Runtime.DontObfuscateAttribute]
	[global::System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.StyleCop.CSharp.OrderingRules", "SA1201:ElementsMustAppearInTheCorrectOrder", Justification = "For performance reasons the fields below are kept towards the end of the class.")]
	public class Q4ExpressionDescription : WrapperExpressionDescription
	{
		/// <summary>
		/// Gets the type of the meta object
		/// </summary>
		public override string Type
		{
			// This string is the name saved and restored; it must equal the key used in
			// Q4ExpressionDescriptionMetadata.Register.
			get { return "Q4Expression"; }
		}

		// ctor
		public Q4ExpressionDescription()
		{
		}

		/// <summary>
		/// Read by name at runtime, so it must keep this exact name; the attribute stops it from
		/// being renamed.
		/// </summary>
		[Infragistics.Portable.Runtime.DontObfuscateAttribute]
		private static bool __marshalByValue = true;

		/// <summary>
		/// The alias is the same as Type here, so a value marshalled by value keeps the
		/// "Q4Expression" name.
		/// </summary>
		[Infragistics.Portable.Runtime.DontObfuscateAttribute]
		private static string __marshalByValueAlias = "Q4Expression";

	}
}
