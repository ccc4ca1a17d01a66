using Infragistics.Reveal.Controls.Layouts;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Xml.Serialization;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	[Widget]
	internal class PropertyEditorDescriptionObject:
		IWidgetInternalObject
	{
		/// <summary>
		/// A reference to the external object.
		/// </summary>
		internal Infragistics.Reveal.Controls.Layouts.PropertyEditorDescriptionObject ExternalObject;
		/// <summary>
		/// Creates the external object and the peer that implements it.
		/// </summary>
		/// <returns>Returns a new external object that is implemented by a new peer.</returns>
		internal virtual Infragistics.Reveal.Controls.Layouts.PropertyEditorDescriptionObject CreateExternalObject()
		{
			// The external object is constructed around this instance, which acts as its
			// implementing peer.
			var eo = new Infragistics.Reveal.Controls.Layouts.PropertyEditorDescriptionObject(this);
			eo.OnImplementation_PropertyChanged(string.Empty);
			return eo;
		}
				object IWidgetInternalObject.ExternalObject
		{
			// Returns the stored external object when one is set; otherwise a new one is built
			// through the virtual CreateExternalObject, so a subclass override decides its type.
			get { return this.ExternalObject ?? this.CreateExternalObject(); }
		}

		public PropertyEditorDescriptionObject()
		{
			

			// Starts with an empty collection, so Properties is non-null until a caller assigns
			// null through the public setter.
			this.Properties = new PropertyEditorPropertyDescriptionCollection();
		}

				public string DescriptionType
		 {
			 get;
			 set; }


				[JsonAPITreatAsCollection]
		 public PropertyEditorPropertyDescriptionCollection Properties
		 {
			 get;
			 set; }
	}
}
