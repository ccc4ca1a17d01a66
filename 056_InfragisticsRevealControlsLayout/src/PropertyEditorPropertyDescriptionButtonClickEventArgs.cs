/*
 * Wraps an inner button-click event-args object in a public EventArgs type and links them both
 * ways: the inner object gets this wrapper as ExternalObject, and IWidgetExternalObject hands the
 * inner one back. Inner PropertyChanged notices go to an overridable hook, except for a property
 * this wrapper is itself setting through SetInnerProperty.
 */
using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using Infragistics.Reveal.Controls.Layouts.Implementation;

namespace Infragistics.Reveal.Controls.Layouts {

public class PropertyEditorPropertyDescriptionButtonClickEventArgs : EventArgs , IWidgetExternalObject {
	/// <summary>
	/// Set once in the constructor; every accessor below reads through it.
	/// </summary>
	internal readonly Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorPropertyDescriptionButtonClickEventArgs _implementation;
	#region Constructor
/// <summary>
/// Builds a fresh inner object, so callers can create the args without one.
/// </summary>
public PropertyEditorPropertyDescriptionButtonClickEventArgs() : this(new Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorPropertyDescriptionButtonClickEventArgs())
	{
} // ctor
	internal PropertyEditorPropertyDescriptionButtonClickEventArgs(Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorPropertyDescriptionButtonClickEventArgs impl)
	{
		this._implementation = impl;
		this._implementation.ExternalObject = this;
		// The subscription happens only if the inner object implements INotifyPropertyChanged;
		// otherwise no notices are forwarded.
		var p = this._implementation as INotifyPropertyChanged;
		if (p != null) p.PropertyChanged += OnImplementation_PropertyChangedImpl;
		
	} // ctor
#endregion
	/// <summary>
	/// Name of the property being written through SetInnerProperty, or null when none.
	/// </summary>
	protected string _innerPropertyBeingSet;

#region Properties

/// INTERNAL IMPLEMENTATION
internal Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorPropertyDescriptionButtonClickEventArgs Implementation { get { return this._implementation; } }
 	object IWidgetExternalObject.InternalObject { get { return this.Implementation; } }
#endregion // Properties
	private void OnImplementation_PropertyChangedImpl(object sender, PropertyChangedEventArgs e)
	{
		// While SetInnerProperty runs for "X", a notice for "X" is dropped but one for "Y" still
		// reaches the hook.
		if (e.PropertyName == this._innerPropertyBeingSet) return;
		OnImplementation_PropertyChanged(e.PropertyName);
	}

	internal virtual void OnImplementation_PropertyChanged(string propertyName)
	{
	}

	internal static void SetInnerProperty<T>( T d, object newValue, Action<T, object> setter, string propertyName ) where T : PropertyEditorPropertyDescriptionButtonClickEventArgs {
		// The previous marker is kept so that nested calls restore it, for example setting "A"
		// inside a write to "B" puts "B" back afterwards.
		var prevInner = d._innerPropertyBeingSet;
		d._innerPropertyBeingSet = propertyName;
		try {
			setter( d, newValue );
		} finally {
			// Restored in finally, so a setter that throws does not leave the name marked and
			// silence later notices for it.
			d._innerPropertyBeingSet = prevInner;
		}
	}
} // PropertyEditorPropertyDescriptionButtonClickEventArgs
} // Infragistics.Reveal.Controls.Layouts
