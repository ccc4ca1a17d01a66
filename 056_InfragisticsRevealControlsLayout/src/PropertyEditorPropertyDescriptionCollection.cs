/*
 * Presents an inner collection of property descriptions as an observable collection of public
 * wrapper items. The base class gets an adapter over the inner collection with one conversion per
 * direction. WidgetUtilities turns each inner item into its external object and each external item
 * back into its inner one. The inner collection gets this wrapper as ExternalObject, and
 * IWidgetExternalObject returns the inner collection.
 */
using System;
using System.ComponentModel;
using Infragistics.Reveal.Controls.Layouts.Implementation;
using Infragistics.Reveal.Collections;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Layouts {
public class PropertyEditorPropertyDescriptionCollection : ObservableCollectionWrapper<PropertyEditorPropertyDescription> , IWidgetExternalObject {
	internal readonly Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorPropertyDescriptionCollection _implementation;
	#region Constructor
/// <summary>
/// Creates an empty inner collection when none is given.
/// </summary>
public PropertyEditorPropertyDescriptionCollection() : this(new Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorPropertyDescriptionCollection())
	{
} // ctor
	internal PropertyEditorPropertyDescriptionCollection(Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorPropertyDescriptionCollection impl)
: base(new AdapterNotifyCollection<PropertyEditorPropertyDescription, Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorPropertyDescription>(impl, zz => (PropertyEditorPropertyDescription)(object)WidgetUtilities.ToExternalObject(zz), zz => (Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorPropertyDescription)(object)WidgetUtilities.FromExternalObject(zz)))
	{

		this._implementation = impl;
		// Gives the inner collection a reference to this wrapper.
		this._implementation.ExternalObject = this;
		

	} // ctor
#endregion
	/// <summary>
	/// Holds the name being written through SetInnerProperty, or null.
	/// </summary>
	protected string _innerPropertyBeingSet;

#region Properties

/// INTERNAL IMPLEMENTATION
internal Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorPropertyDescriptionCollection Implementation { get { return this._implementation; } }
 	object IWidgetExternalObject.InternalObject { get { return this.Implementation; } }
#endregion // Properties
	private void OnImplementation_PropertyChangedImpl(object sender, PropertyChangedEventArgs e)
	{
		// A notice whose name equals the marked one is dropped, and any other name reaches the
		// hook.
		if (e.PropertyName == this._innerPropertyBeingSet) return;
		OnImplementation_PropertyChanged(e.PropertyName);
	}

	/// <summary>
	/// Empty here; subclasses override it.
	/// </summary>
	internal virtual void OnImplementation_PropertyChanged(string propertyName)
	{
	}

	internal static void SetInnerProperty<T>( T d, object newValue, Action<T, object> setter, string propertyName ) where T : PropertyEditorPropertyDescriptionCollection {
		// The earlier marker is saved, so nested calls restore it on the way out.
		var prevInner = d._innerPropertyBeingSet;
		d._innerPropertyBeingSet = propertyName;
		try {
			setter( d, newValue );
		} finally {
			// Restored in finally, so an exception from the setter does not leave the marker set.
			d._innerPropertyBeingSet = prevInner;
		}
	}
} // PropertyEditorPropertyDescriptionCollection
} // Infragistics.Reveal.Controls.Layouts
