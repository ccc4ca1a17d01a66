using System;
using System.Windows;
using System.Windows.Media.Animation;
using System.ComponentModel;
using Infragistics.Reveal.Controls.Inputs.Implementation;
using Infragistics.Reveal.Controls.Inputs;

namespace Infragistics.Reveal.Controls.Inputs
{
	/// <summary>
	/// Base class for items with header
	/// </summary>
	abstract public class XamInputGroupItem : System.Windows.Controls.ContentControl, INotifyPropertyChanged, System.Runtime.CompilerServices.IWidgetExternalObject
	{
		/// <summary>
		/// Set once in the constructor; all property storage is forwarded to this object.
		/// </summary>
		internal readonly Infragistics.Reveal.Controls.Inputs.Implementation.InputGroupItem _implementation;

		internal XamInputGroupItem(Infragistics.Reveal.Controls.Inputs.Implementation.InputGroupItem impl)
		{
			_implementation = impl;

			// keep a smooth interop between DependencyProperties and CLR properties of XamInputGroupItem
			//
			_implementation.ExternalObject = this;

			// synchronize implementation's property changes
			System.ComponentModel.INotifyPropertyChanged inpc = _implementation as System.ComponentModel.INotifyPropertyChanged;

			// The subscription is made only when the implementation raises change notifications;
			// otherwise the dependency property is never updated from the implementation.
			if (inpc != null)
				inpc.PropertyChanged += OnImplementation_PropertyChangedImpl;
		}

		/// <summary>
		/// Gets the underlying implementation object associated with this item
		/// </summary>
		internal Infragistics.Reveal.Controls.Inputs.Implementation.InputGroupItem Implementation
		{
			get
			{
				return _implementation;
			}
		}

		#region IWidgetExternalObject Members

		object System.Runtime.CompilerServices.IWidgetExternalObject.InternalObject
		{
			get 
			{
				return this.Implementation;
			}
		}

		#endregion

		/// <summary>
		/// Name of the item
		/// </summary>
		public string Name {
			get{
				return (string)this.GetValue(XamInputGroupItem.NameProperty );
			}
			set{
				this.SetValue(XamInputGroupItem.NameProperty , value );
			}
		}

		private void OnImplementation_PropertyChangedImpl(object sender, System.ComponentModel.PropertyChangedEventArgs e)
		{
			// A notification for the property this control is itself writing into the
			// implementation is dropped, so the value is not copied back onto the dependency
			// property it came from.
			if (e.PropertyName == _innerPropertyBeingSet)
			{
				// skip this notification since the change was originated from inside the control
				return;
			}

			OnImplementation_PropertyChanged(e.PropertyName);
		}

		internal virtual void OnImplementation_PropertyChanged(string propertyName)
		{
			// A null or empty property name means every property may have changed, so Name is
			// refreshed as well.
			if (string.IsNullOrEmpty(propertyName))
				this.SetCurrentValue(XamInputGroupItem.NameProperty , this.Implementation.Name  );
			else if (propertyName == "Name" )
				this.SetCurrentValue(XamInputGroupItem.NameProperty , this.Implementation.Name  );

			// SetCurrentValue keeps any local value or binding on Name in place, while listeners
			// get the same null-or-empty or "Name" notification.
			if (string.IsNullOrEmpty(propertyName))
				OnPropertyChanged(""); 
			else if (propertyName == "Name" )
				OnPropertyChanged(propertyName);
		}

		protected string _innerPropertyBeingSet;

		internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object> setter, string propertyName)
			where T : XamInputGroupItem
		{
			// Saves the name that was being set before, so a nested call restores it and not null
			// when it ends.
			string currentName = d._innerPropertyBeingSet;
				
			d._innerPropertyBeingSet = propertyName;
			
			try
			{
				// set the new value of this property
				setter(d, newValue);
			}
			finally
			{
				// Restored in finally so a throwing setter does not leave the name set and mute
				// later notifications for that property.
				d._innerPropertyBeingSet = currentName;
			}
		}

		#region INotifyPropertyChanged Members

		/// <summary>
		/// Called when a property is changed for anything that we need to be aware of.
		/// </summary>
		/// <param name="propertyName">Name of the property.</param>
		protected virtual void OnPropertyChanged(string propertyName)
		{
			if (this._propertyChanged != null)
			{
				this._propertyChanged(this, new PropertyChangedEventArgs(propertyName));
			}
		}

		private event PropertyChangedEventHandler _propertyChanged;
		/// <summary>
		/// Occurs when a property value changes.
		/// </summary>
		public event PropertyChangedEventHandler PropertyChanged
		{
			add
			{
				this._propertyChanged += value;
			}
			remove
			{
				this._propertyChanged -= value;
			}
		}

		#endregion

		/// <summary>
		///  Identifies the <see cref="Name"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty NameProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("Name",
			typeof(string), typeof(XamInputGroupItem), null,
			new PropertyChangedCallback((d,e) =>
					{
						// Runs on every change of the dependency property and pushes the new value
						// into the implementation, marked as "Name" so the echo is skipped.
						XamInputGroupItem.SetInnerProperty((XamInputGroupItem)d, e.NewValue, (c, v) =>
							{
								c.Implementation.Name = (string)v;
							}, "Name");
					}));
		}
}
