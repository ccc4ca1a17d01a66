/*
 * Describes a series layer by a numeric z-index and an array of property overlays; each setter
 * stores the value and marks the property dirty by name.
 */
namespace Infragistics.Win.Description
{
	/// <summary>
	/// Class representing data model for SeriesLayer
	/// </summary>
	[Infragistics.Portable.Runtime.DontHideAttribute]
	[Infragistics.Portable.Runtime.DontObfuscateAttribute]
	[global::System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.StyleCop.CSharp.OrderingRules", "SA1201:ElementsMustAppearInTheCorrectOrder", Justification = "For performance reasons the fields below are kept towards the end of the class.")]
	public class SeriesLayerDescription : Description
	{
		/// <summary>
		/// Gets the type of the meta object
		/// </summary>
		public virtual string Type
		{
			get { return "SeriesLayer"; }
		}

		[Infragistics.Portable.Runtime.ClientNameAttribute("zIndex")]
		public double ZIndex
		{
			get { return _zIndex; }
			set
			{
				_zIndex = value;
				MarkDirty("ZIndex");
			}
		}

		/// <summary>
		/// Element type is SeriesLayerPropertyOverlayDescription, which
		/// SeriesLayerDescriptionMetadata registers alongside this type.
		/// </summary>
		[Infragistics.Portable.Runtime.ClientNameAttribute("propertyOverlays")]
		public SeriesLayerPropertyOverlayDescription[] PropertyOverlays
		{
			get { return _propertyOverlays; }
			set
			{
				// The array reference is stored as given, so changing its elements afterwards
				// never calls MarkDirty.
				_propertyOverlays = value;
				MarkDirty("PropertyOverlays");
			}
		}

		// private fields
		private double _zIndex;
		/// <summary>
		/// Null until assigned.
		/// </summary>
		private SeriesLayerPropertyOverlayDescription[] _propertyOverlays;
	}
}
