/*
 * Carries the old and new values of a selection change as DateTime properties; each setter stores
 * the value and marks that property dirty by its C# name.
 */
namespace Infragistics.Win.Description
{
	/// <summary>
	/// Class representing data model for SelectedValueChangedEventArgs
	/// </summary>
	[Infragistics.Portable.Runtime.DontHideAttribute]
	[Infragistics.Portable.Runtime.DontObfuscateAttribute]
	[global::System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.StyleCop.CSharp.OrderingRules", "SA1201:ElementsMustAppearInTheCorrectOrder", Justification = "For performance reasons the fields below are kept towards the end of the class.")]
	public class SelectedValueChangedEventArgsDescription : Description
	{
		/// <summary>
		/// Gets the type of the meta object
		/// </summary>
		public virtual string Type
		{
			// Same key SelectedValueChangedEventArgsDescriptionMetadata uses for the constructor
			// and map.
			get { return "SelectedValueChangedEventArgs"; }
		}

		[Infragistics.Portable.Runtime.ClientNameAttribute("oldValue")]
		public System.DateTime OldValue
		{
			get { return _oldValue; }
			set
			{
				_oldValue = value;
				// Marks dirty on every set, even when the value is unchanged.
				MarkDirty("OldValue");
			}
		}

		[Infragistics.Portable.Runtime.ClientNameAttribute("newValue")]
		public System.DateTime NewValue
		{
			get { return _newValue; }
			set
			{
				_newValue = value;
				MarkDirty("NewValue");
			}
		}

		// private fields
		private System.DateTime _oldValue;
		/// <summary>
		/// Both fields hold DateTime.MinValue until assigned.
		/// </summary>
		private System.DateTime _newValue;
	}
}
