using System;
using System.Collections;
using System.Diagnostics.CodeAnalysis;
using Infragistics.Shared;

namespace Infragistics
{
	#region TypedPropertyChangeListenerList<TItem, TProperty> Class

	/// <summary>
	/// Holds listeners in whatever compact form ListenerList chooses. Compact shows this may be a
	/// WeakReference, an IList or a nested PropertyChangeListenerList.
	/// </summary>
	internal class TypedPropertyChangeListenerList<TItem, TProperty> : ITypedPropertyChangeListener<TItem, TProperty>
	{
		#region Member variables

		private object _listeners;

		#endregion Member variables

		#region Constructor

		internal TypedPropertyChangeListenerList()
		{
		}

		#endregion Constructor

		#region Methods

		internal void Add(ITypedPropertyChangeListener<TItem, TProperty> listener, bool useWeakReference)
		{
			// ListenerList.Add may return a different object, so its result must always be stored
			// back.
			_listeners = ListenerList.Add(_listeners, listener, useWeakReference);
		}

		internal void Remove(ITypedPropertyChangeListener<TItem, TProperty> listener)
		{
			_listeners = ListenerList.Remove(_listeners, listener);
		}

		public virtual void OnPropertyValueChanged(TItem sender, TProperty property, object extraInfo)
		{
			// When nothing has been stored, the call is skipped.
			if (_listeners != null)
				ListenerList.RaisePropertyChanged(_listeners, sender, property, extraInfo);
		}

		#region Compact

		/// <summary>
		/// Removes any empty entries from the list.
		/// </summary>
		public void Compact()
		{
			// Only a list is swept, or a nested list is compacted. A single WeakReference is left
			// as it is, even if its target has been collected.
			WeakReference wRef = _listeners as WeakReference;
			IList list = wRef == null ? _listeners as IList : null;
			PropertyChangeListenerList listenerList = list == null ? _listeners as PropertyChangeListenerList : null;

			if (listenerList != null)
			{
				listenerList.Compact();
			}
			else if (list != null)
			{
				// The loop walks backwards so RemoveAt does not shift entries that have not been
				// visited yet.
				for (int i = list.Count - 1; i >= 0; i--)
				{
					object item = list[i];
					bool shouldRemove = false;

					if (shouldRemove == false)
					{
						wRef = item as WeakReference;
						if (wRef != null && wRef.Target == null)
							shouldRemove = true;
					}

					if (shouldRemove == false)
					{
						// A listener that is strongly held is still dropped when the owner it
						// reports is a WeakReference whose target has been collected.
						PropertyChangeListenerBase pcListener = item as PropertyChangeListenerBase;

						if (pcListener != null)
						{
							object owner = pcListener.GetOwner();

							if (shouldRemove == false)
							{
								wRef = owner as WeakReference;
								if (wRef != null && wRef.Target == null)
									shouldRemove = true;
							}
						}
					}

					if (shouldRemove)
						list.RemoveAt(i);
				}
			}
		} 
		#endregion //Compact

		#endregion Methods
	} 

	#endregion TypedPropertyChangeListenerList<TItem, TProperty> Class

	#region PropertyChangeListenerList Class

	internal class PropertyChangeListenerList 
		: TypedPropertyChangeListenerList<object, string>, IPropertyChangeListener
	{
		#region Constructor

		/// <summary>
		/// Initializes a new <see cref="PropertyChangeListenerList"/>
		/// </summary>
		public PropertyChangeListenerList()
		{
		}

		#endregion Constructor

		#region Methods

		#region ManageListenerHelper / ManageListenerHelperObj

		/// <summary>
		/// The listener is detached from the old value before the field changes, and then attached
		/// to the new one. Passing the same object detaches it and reattaches it. Null on either
		/// side is skipped.
		/// </summary>
		internal static void ManageListenerHelper<T>(ref T val, T newVal, IPropertyChangeListener listener, bool useWeakReference)
			where T : ISupportPropertyChangeNotifications
		{
			if (null != val)
				val.RemoveListener(listener);

			val = newVal;

			if (null != val)
				val.AddListener(listener, useWeakReference);
		}

		/// <summary>
		/// This variant is for fields of any type. A value that does not implement
		/// ISupportPropertyChangeNotifications is stored without attaching a listener.
		/// </summary>
		static internal void ManageListenerHelperObj<T>(ref T val, T newVal, IPropertyChangeListener listener, bool useWeakReference)
		{
			ISupportPropertyChangeNotifications oldVal = val as ISupportPropertyChangeNotifications;

			if (oldVal != null)
				oldVal.RemoveListener(listener);

			val = newVal;

			ISupportPropertyChangeNotifications newValObj = newVal as ISupportPropertyChangeNotifications;

			if (newValObj != null)
				newValObj.AddListener(listener,useWeakReference);
		}

		#endregion //ManageListenerHelper

		#region OnCollectionChanged

		/// <summary>
		/// Used when INotifyCollectionChanged()
		/// </summary>
		/// <param name="sender">sender of the event</param>
		/// <param name="e">event args</param>
		internal void OnCollectionChanged(object sender, System.Collections.Specialized.NotifyCollectionChangedEventArgs e)
		{
			// The action name, such as "Add" or "Reset", is passed as the property name, and the
			// full event args are passed as extraInfo.
			this.OnPropertyValueChanged(sender, e.Action.ToString(), e);
		}

		#endregion OnCollectionChanged

		#region RaiseListChanged

		internal static void RaisePropertyChanged( object listeners, object sender, string property, object extraInfo )
		{
			ListenerList.RaisePropertyChanged( listeners, sender, property, extraInfo );
		}

		#endregion RaiseListChanged

		#endregion Methods
	}

	/// <summary>
	/// Provides a simple listener that tracks a single property
	/// </summary>
	/// <typeparam name="TOwner">The owner type.</typeparam>
	internal class PropertyChangeListener<TOwner> : PropertyChangeListenerBase, IPropertyChangeListener where TOwner : class
	{
		#region Member Variables

		private object _wwOwner;
        private System.Action<TOwner, object, string, object> _action;

		#endregion Member Variables

		#region Constructor

		/// <summary>
		/// Initializes a new <see cref="PropertyChangeListener{TOwner}"/> class
		/// </summary>
		/// <param name="owner">The owner to which this listener belongs</param>
		/// <param name="action">An action to invoke on the owner when a notification is received</param>
		public PropertyChangeListener(TOwner owner, System.Action<TOwner, object, string, object> action, bool useWeakReference = true)
		{
			CoreUtilities.ValidateNotNull(owner);
			// By default only a WeakReference to the owner is kept, so registering this listener
			// does not keep the owner alive. The owner must be non-null.
			_wwOwner = useWeakReference ? new WeakReference(owner) : (object)owner;
			_action = action;
		}

		#endregion Constructor
		
		#region Owner

		/// <summary>
		/// Gets the owner to which this object belongs
		/// </summary>
		public TOwner Owner
		{
			// This returns null once a weakly held owner has been collected.
			get { return ListenerList.GetItemHelper(_wwOwner) as TOwner; }
		}

		#endregion Owner

		#region Methods
		
		#region OnPropertyValueChanged

		/// <summary>
		/// Called when a property is changed on the list.
		/// </summary>
		/// <param name="dataItem">Item being notified</param>
		/// <param name="property">Name of the item that was changed</param>
		/// <param name="extraInfo">Extra info about the change</param>
		public virtual void OnPropertyValueChanged(object dataItem, string property, object extraInfo)
		{
			var owner = this.Owner;
			// Notifications are dropped after the owner has been collected or when no action was
			// given.
			if (owner != null && _action != null)
                _action(owner, dataItem, property, extraInfo);
		}

		#endregion OnPropertyValueChanged

        internal override object GetOwner()
        {
            return _wwOwner;
        }

		#endregion Methods
	}

    /// <summary>
    /// Base class for listeners that expose the owner they belong to.
    /// </summary>
    internal abstract class PropertyChangeListenerBase
    {
        /// <summary>
        /// Compact calls this to decide whether a listener's owner is gone.
        /// </summary>
        internal abstract object GetOwner();
    }

	#endregion PropertyChangeListenerList Class
}
