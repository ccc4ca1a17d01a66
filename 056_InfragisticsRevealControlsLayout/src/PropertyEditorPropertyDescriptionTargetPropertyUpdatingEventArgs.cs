/*
 * Wraps an inner target-property-updating event-args object in a public EventArgs type that
 * exposes the property path, the target and the value as read-only pass-throughs. The constructor
 * gives the inner object this wrapper as ExternalObject. If the inner object implements
 * INotifyPropertyChanged, the constructor also subscribes to it. Inner change notices reach an
 * overridable hook unless the name matches the one SetInnerProperty has marked while its setter
 * runs.
 */
using System;
using System.ComponentModel;
using Infragistics.Reveal.Controls.Layouts.Implementation;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Layouts {

public class PropertyEditorPropertyDescriptionTargetPropertyUpdatingEventArgs : EventArgs , IWidgetExternalObject {
	internal readonly Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorPropertyDescriptionTargetPropertyUpdatingEventArgs _implementation;
	#region Constructor
/// <summary>
/// Parameterless form builds its own inner object, so the three values below are whatever that
/// object starts with.
/// </summary>
public PropertyEditorPropertyDescriptionTargetPropertyUpdatingEventArgs() : this(new Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorPropertyDescriptionTargetPropertyUpdatingEventArgs())
	{
} // ctor
	internal PropertyEditorPropertyDescriptionTargetPropertyUpdatingEventArgs(Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorPropertyDescriptionTargetPropertyUpdatingEventArgs impl)
	{
		this._implementation = impl;
		this._implementation.ExternalObject = this;
		var p = this._implementation as INotifyPropertyChanged;
		// No subscription is made if the inner object lacks INotifyPropertyChanged, so the hook
		// then gets nothing from it.
		if (p != null) p.PropertyChanged += OnImplementation_PropertyChangedImpl;
		
	} // ctor
#endregion
	/// <summary>
	/// Name of the property being written through SetInnerProperty, or null.
	/// </summary>
	protected string _innerPropertyBeingSet;

#region Properties

/// INTERNAL IMPLEMENTATION
internal Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorPropertyDescriptionTargetPropertyUpdatingEventArgs Implementation { get { return this._implementation; } }
 	object IWidgetExternalObject.InternalObject { get { return this.Implementation; } }
/// <summary>
/// Read-only on this wrapper; the three values are read from the inner object on each access, so
/// they follow any change made there.
/// </summary>
public System.String PropertyPath { get

	{
		return this.Implementation.PropertyPath;
	}
}
public System.Object Target { get

	{
		return this.Implementation.Target;
	}
}
public System.Object Value { get

	{
		return this.Implementation.Value;
	}
}
#endregion // Properties
	private void OnImplementation_PropertyChangedImpl(object sender, PropertyChangedEventArgs e)
	{
		// Skips the echo of this wrapper's own write; a different name is still forwarded.
		if (e.PropertyName == this._innerPropertyBeingSet) return;
		OnImplementation_PropertyChanged(e.PropertyName);
	}

	/// <summary>
	/// Empty here; subclasses override it to react to inner changes.
	/// </summary>
	internal virtual void OnImplementation_PropertyChanged(string propertyName)
	{
	}

	internal static void SetInnerProperty<T>( T d, object newValue, Action<T, object> setter, string propertyName ) where T : PropertyEditorPropertyDescriptionTargetPropertyUpdatingEventArgs {
		// Saving the prior name lets nested calls unwind correctly, for example a write to "A"
		// made inside one to "B" leaves "B" marked when it returns.
		var prevInner = d._innerPropertyBeingSet;
		d._innerPropertyBeingSet = propertyName;
		try {
			setter( d, newValue );
		} finally {
			// Restored in finally, so a setter that throws does not leave the name marked and mute
			// later notices for it.
			d._innerPropertyBeingSet = prevInner;
		}
	}
} // PropertyEditorPropertyDescriptionTargetPropertyUpdatingEventArgs
} // Infragistics.Reveal.Controls.Layouts
