using System;
using System.ComponentModel;
using System.Windows;
using System.Runtime.CompilerServices;
using Infragistics.Reveal.Collections;
using Infragistics.Reveal.Controls.Layouts.Implementation;

namespace Infragistics.Reveal.Controls.Layouts
{
	/// <summary>
	/// A bindable collection of tool actions.
	/// </summary>
	public class ToolActionCollection : Infragistics.Reveal.Collections.ObservableCollectionWrapper<Infragistics.Reveal.Controls.Layouts.ToolAction>, IWidgetExternalObject
	{
		#region Member Variables

		internal readonly Infragistics.Reveal.Controls.Layouts.Implementation.ToolActionCollection _implementation;
		protected string _innerPropertyBeingSet;
		#endregion //Member Variables

		#region Constructor

		public ToolActionCollection()
			: this(new Infragistics.Reveal.Controls.Layouts.Implementation.ToolActionCollection())
		{
		}

		/// <summary>
		/// The adapter converts each element in both directions. Items added through this wrapper
		/// reach the implementation as implementation ToolActions, and items read back come out as
		/// public ToolActions.
		/// </summary>
		internal ToolActionCollection(Infragistics.Reveal.Controls.Layouts.Implementation.ToolActionCollection impl)
			: base( new Infragistics.Reveal.Collections.AdapterNotifyCollection<
				Infragistics.Reveal.Controls.Layouts.ToolAction, 
				Infragistics.Reveal.Controls.Layouts.Implementation.ToolAction>( impl,
					zz => (Infragistics.Reveal.Controls.Layouts.ToolAction)WidgetUtilities.ToExternalObject(zz)
					, zz => (Infragistics.Reveal.Controls.Layouts.Implementation.ToolAction)WidgetUtilities.FromExternalObject(zz)
				)
			)
		{
			this._implementation = impl;

			// Links the implementation back to this wrapper instance.
			_implementation.ExternalObject = this;
		}
		#endregion //Constructor

		#region Implementation Access

		internal Infragistics.Reveal.Controls.Layouts.Implementation.ToolActionCollection Implementation
		{
			get
			{
				return this._implementation;
			}
		}
		#endregion //Implementation Access

		#region Properties

		#region IWidgetExternalObject Members

		object IWidgetExternalObject.InternalObject
		{
			get { return this.Implementation; }
		}

		#endregion //IWidgetExternalObject Members

		private void OnImplementation_PropertyChangedImpl(object sender, System.ComponentModel.PropertyChangedEventArgs e)
		{
			// Skips the notification for the property currently being pushed into the
			// implementation by SetInnerProperty.
			if (e.PropertyName == this._innerPropertyBeingSet)
				return;

			this.OnImplementation_PropertyChanged(e.PropertyName);
		}

		internal virtual void OnImplementation_PropertyChanged(string propertyName)
		{
		}

		/// <summary>
		/// Saves the previous name and restores it afterwards, so nested calls unwind to the outer
		/// name. The finally block restores it even if the setter throws.
		/// </summary>
		internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object> setter, string propertyName) where T : ToolActionCollection
		{
			string oldValue = (d)._innerPropertyBeingSet;
			(d)._innerPropertyBeingSet = propertyName;

			try
			{
				setter(d, newValue);
			}
			finally
			{
				(d)._innerPropertyBeingSet = oldValue;
			}
		}
		#endregion //Properties

		#region Event Handlers
		#region OnCollectionResetting

		private void OnCollectionResetting(object sender, EventArgs e)
		{
			this.OnCollectionResetting(e);
		}
		#endregion //OnCollectionResetting
		#endregion //Event Handlers

		#region Events
		#region Widget Standard Events

		#region CollectionResetting

		private EventHandler<EventArgs> _collectionResetting;

		/// <summary>
		/// Raised when an event that potentially changes multiple items in the collection causes a Collection Reset, such as when a bound collection is sorted or filtered.
		/// </summary>
		/// <remarks>
		/// <para class="body">
		/// When a bound data source is sorted or filtered it will cause a Reset action on the bound collection. This event is raised in that case such that any scrolling position in a view can be updated to reflect the selected records afterwards.
		/// </para>
		/// </remarks>
		public event EventHandler<EventArgs> CollectionResetting
		{
			// The handler on the implementation is attached only when the first subscriber
			// arrives. For example, with no handlers delegateCopy is null, so adding one handler
			// attaches it once; adding a second does not attach it again.
			add
			{
				EventHandler<EventArgs> delegateCopy = this._collectionResetting;
				this._collectionResetting += value;

				if (null != this._collectionResetting && null == delegateCopy)
					this.Implementation.CollectionResetting += new EventHandler<EventArgs>(OnCollectionResetting);
			}

			remove
			{
				EventHandler<EventArgs> delegateCopy = this._collectionResetting;
				this._collectionResetting -= value;

				// The handler on the implementation is detached only when the last subscriber is
				// removed.
				if (null == this._collectionResetting && null != delegateCopy)
					this.Implementation.CollectionResetting -= new EventHandler<EventArgs>(OnCollectionResetting);
			}
		}

		/// <summary>
		/// Raised when an Collection Reset action is being performed.
		/// </summary>
		/// <param name="e"><see cref="EventArgs"/> are the event arguments for this event.</param>
		/// <remarks>
		/// <para class="body">
		/// Derived types should call this method to fire the <see cref="CollectionResetting"/> event which in turn will call any attached event handlers. Derived types with further-derived types should always call the base class version of this method when overridden.
		/// </para>
		/// <para class="body">
		/// When a bound data source is sorted or filtered it will cause a Reset action on the bound collection. This event is raised in that case such that any scrolling position in a view can be updated to reflect the selected records afterwards.
		/// </para>
		/// </remarks>
		protected virtual void OnCollectionResetting(EventArgs e)
		{
			// The delegate is copied into a local before the null check, so a handler removed
			// between the check and the call cannot leave it null.
			EventHandler<EventArgs> eh = this._collectionResetting;
			if (eh != null)
				eh(this, e);
		}
		#endregion //CollectionResetting
		#endregion //Widget Standard Events
		#endregion //Events

	}
}
