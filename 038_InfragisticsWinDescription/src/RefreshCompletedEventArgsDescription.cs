namespace Infragistics.Win.Description
{
	/// <summary>
	/// Class representing data model for RefreshCompletedEventArgs
	/// </summary>
	[Infragistics.Portable.Runtime.DontHideAttribute]
	[Infragistics.Portable.Runtime.DontObfuscateAttribute]
	[global::System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.StyleCop.CSharp.OrderingRules", "SA1201:ElementsMustAppearInTheCorrectOrder", Justification = "For performance reasons the fields below are kept towards the end of the class.")]
	public class RefreshCompletedEventArgsDescription : Description
	{
		/// <summary>
		/// Gets the type of the meta object
		/// </summary>
		public virtual string Type
		{
			// Must equal the name registered in RefreshCompletedEventArgsDescriptionMetadata,
			// which is how instances are recreated by name.
			get { return "RefreshCompletedEventArgs"; }
		}
	}
}
