namespace Infragistics.Win.Description
{
	/// <summary>
	/// Class representing data model for SectionInformation
	/// </summary>
	[Infragistics.Portable.Runtime.DontHideAttribute]
	[Infragistics.Portable.Runtime.DontObfuscateAttribute]
	[global::System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.StyleCop.CSharp.OrderingRules", "SA1201:ElementsMustAppearInTheCorrectOrder", Justification = "For performance reasons the fields below are kept towards the end of the class.")]
	public class SectionInformationDescription : Description
	{
		/// <summary>
		/// Gets the type of the meta object
		/// </summary>
		public virtual string Type
		{
			// The registered name is "SectionInformation", while the by-value alias below is
			// different.
			get { return "SectionInformation"; }
		}

		// ctor
		public SectionInformationDescription()
		{
		}

		/// <summary>
		/// Looked up by name at runtime and typed "Boolean" in the metadata, so the name must not
		/// change.
		/// </summary>
		[Infragistics.Portable.Runtime.DontObfuscateAttribute]
		private static bool __marshalByValue = true;

		/// <summary>
		/// Marshalled values use this alias rather than the Type name.
		/// </summary>
		[Infragistics.Portable.Runtime.DontObfuscateAttribute]
		private static string __marshalByValueAlias = "DefaultSectionInformation";

	}
}
