using Infragistics.Reveal.Controls.Layouts;
using System.Collections.ObjectModel;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Xml.Serialization;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	[Widget]
	internal class PropertyEditorDescriptionObjectCollection:
		ObservableCollection<PropertyEditorDescriptionObject>,
		IWidgetInternalObject
	{
		/// <summary>
		/// A reference to the external object.
		/// </summary>
		internal Infragistics.Reveal.Controls.Layouts.PropertyEditorDescriptionObjectCollection ExternalObject;
		/// <summary>
		/// Creates the external object and the peer that implements it.
		/// </summary>
		/// <returns>Returns a new external object that is implemented by a new peer.</returns>
		internal virtual Infragistics.Reveal.Controls.Layouts.PropertyEditorDescriptionObjectCollection CreateExternalObject()
		{
			var eo = new Infragistics.Reveal.Controls.Layouts.PropertyEditorDescriptionObjectCollection(this);
			eo.OnImplementation_PropertyChanged(string.Empty);
			return eo;
		}
				object IWidgetInternalObject.ExternalObject
		{
			// Falls back to CreateExternalObject only while the ExternalObject field is null; a
			// set field is returned unchanged.
			get { return this.ExternalObject ?? this.CreateExternalObject(); }
		}

		/// <summary>
		/// Starts empty; items added later raise the ObservableCollection change notifications.
		/// </summary>
		public PropertyEditorDescriptionObjectCollection()
		{
			
		}

	}
}
