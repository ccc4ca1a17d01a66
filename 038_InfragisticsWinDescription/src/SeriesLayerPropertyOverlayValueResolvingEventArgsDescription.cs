namespace Infragistics.Win.Description
{
	/// <summary>
	/// Class representing data model for SeriesLayerPropertyOverlayValueResolvingEventArgs
	/// </summary>
	[Infragistics.Portable.Runtime.DontHideAttribute]
	[Infragistics.Portable.Runtime.DontObfuscateAttribute]
	[global::System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.StyleCop.CSharp.OrderingRules", "SA1201:ElementsMustAppearInTheCorrectOrder", Justification = "For performance reasons the fields below are kept towards the end of the class.")]
	public class SeriesLayerPropertyOverlayValueResolvingEventArgsDescription : Description
	{
		/// <summary>
		/// Gets the type of the meta object
		/// </summary>
		public virtual string Type
		{
			// Must match the key in its metadata class.
			get { return "SeriesLayerPropertyOverlayValueResolvingEventArgs"; }
		}

		[Infragistics.Portable.Runtime.ClientNameAttribute("valueRef")]
		public string ValueRef
		{
			get { return _valueRef; }
			set
			{
				_valueRef = value;
				MarkDirty("ValueRef");
			}
		}

		// private fields
		private string _valueRef;
	}
}
