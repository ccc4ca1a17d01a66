/*
 * Wraps an inner description-changed event-args object in a public EventArgs type whose NewValue
 * reads and writes through to the inner object. The constructor gives the inner object this
 * wrapper as ExternalObject. It subscribes to the inner PropertyChanged when that interface is
 * present. Notices then go to an overridable hook, unless the name matches the one
 * SetInnerProperty has marked for the length of its setter call.
 */
using System;
using System.ComponentModel;
using Infragistics.Reveal.Controls.Layouts.Implementation;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Layouts {

public class PropertyEditorPropertyDescriptionChangedEventArgs : EventArgs , IWidgetExternalObject {
	internal readonly Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorPropertyDescriptionChangedEventArgs _implementation;
	#region Constructor
/// <summary>
/// Parameterless form creates its own inner object.
/// </summary>
public PropertyEditorPropertyDescriptionChangedEventArgs() : this(new Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorPropertyDescriptionChangedEventArgs())
	{
} // ctor
	internal PropertyEditorPropertyDescriptionChangedEventArgs(Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorPropertyDescriptionChangedEventArgs impl)
	{
		this._implementation = impl;
		this._implementation.ExternalObject = this;
		var p = this._implementation as INotifyPropertyChanged;
		// With no INotifyPropertyChanged on the inner object, the hook is never reached from it.
		if (p != null) p.PropertyChanged += OnImplementation_PropertyChangedImpl;
		
	} // ctor
#endregion
	/// <summary>
	/// Holds the name being set by SetInnerProperty, or null.
	/// </summary>
	protected string _innerPropertyBeingSet;

#region Properties

/// INTERNAL IMPLEMENTATION
internal Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorPropertyDescriptionChangedEventArgs Implementation { get { return this._implementation; } }
 	object IWidgetExternalObject.InternalObject { get { return this.Implementation; } }

			/// <summary>
			/// Gets or sets the NewValue 
			/// </summary>	
			[JsonAPIPrimitiveValue]
public Object NewValue { get
	{
			// Holds no copy of its own, so the wrapper and the inner object never disagree.
			return this.Implementation.NewValue;
			} 
			set
			{
			// This write is not marked through SetInnerProperty, so an inner notice for NewValue,
			// if raised, is not filtered out.
			this.Implementation.NewValue = value;
			}}
#endregion // Properties
	private void OnImplementation_PropertyChangedImpl(object sender, PropertyChangedEventArgs e)
	{
		// Drops only the echo of a write this wrapper is making; other names pass.
		if (e.PropertyName == this._innerPropertyBeingSet) return;
		OnImplementation_PropertyChanged(e.PropertyName);
	}

	internal virtual void OnImplementation_PropertyChanged(string propertyName)
	{
	}

	internal static void SetInnerProperty<T>( T d, object newValue, Action<T, object> setter, string propertyName ) where T : PropertyEditorPropertyDescriptionChangedEventArgs {
		// Saving and restoring the previous name lets calls nest: marking "A" inside a write to
		// "B" ends with "B" marked again.
		var prevInner = d._innerPropertyBeingSet;
		d._innerPropertyBeingSet = propertyName;
		try {
			setter( d, newValue );
		} finally {
			// Runs even when the setter throws, so the name never stays marked.
			d._innerPropertyBeingSet = prevInner;
		}
	}
} // PropertyEditorPropertyDescriptionChangedEventArgs
} // Infragistics.Reveal.Controls.Layouts
