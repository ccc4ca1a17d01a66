namespace Infragistics.Win.Description
{
	/// <summary>
	/// Class representing data model for SelectAllCheckboxChangedEventArgs
	/// </summary>
	[Infragistics.Portable.Runtime.DontHideAttribute]
	[Infragistics.Portable.Runtime.DontObfuscateAttribute]
	[global::System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.StyleCop.CSharp.OrderingRules", "SA1201:ElementsMustAppearInTheCorrectOrder", Justification = "For performance reasons the fields below are kept towards the end of the class.")]
	public class SelectAllCheckboxChangedEventArgsDescription : Description
	{
		/// <summary>
		/// Gets the type of the meta object
		/// </summary>
		public virtual string Type
		{
			// Must match the key in SelectAllCheckboxChangedEventArgsDescriptionMetadata.
			get { return "SelectAllCheckboxChangedEventArgs"; }
		}

		[Infragistics.Portable.Runtime.ClientNameAttribute("isChecked")]
		public bool IsChecked
		{
			get { return _isChecked; }
			// MarkDirty uses the C# property name, which is also the metadata key, rather than the
			// client name "isChecked".
			set
			{
				_isChecked = value;
				MarkDirty("IsChecked");
			}
		}

		// private fields
		private bool _isChecked;
	}
}
