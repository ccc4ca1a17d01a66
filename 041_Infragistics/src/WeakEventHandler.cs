/*
 * Lets an object receive an event without the event source keeping it alive. WeakEventHandler
 * holds both the receiving instance and the source through weak references. The caller subscribes
 * the handler's OnEvent to the source, and OnEvent forwards each event to the stored action while
 * the instance is alive. After the instance is collected, the next event calls Detach, which runs
 * the detach action that the two subclasses supply to unsubscribe from CollectionChanged or
 * PropertyChanged.
 */
using System;
using System.Collections.Specialized;
using System.ComponentModel;

namespace Infragistics
{
	internal class WeakEventHandler<TInstance, TEventSource, TEventArgs> where TInstance : class
	{
		private readonly WeakReference _weakInstance;
		private readonly WeakReference _weakEventSource;

		public WeakEventHandler(
			TInstance instance, TEventSource eventSource,
			Action<TInstance, object, TEventArgs> onEventAction,
			Action<WeakEventHandler<TInstance, TEventSource, TEventArgs>, TEventSource> onDetachAction)
		{
			_weakInstance = new WeakReference(instance);
			_weakEventSource = new WeakReference(eventSource);
			this.OnEventAction = onEventAction;
			this.OnDetachAction = onDetachAction;
		}

		public TEventSource EventSource { get { return (TEventSource)CoreUtilities.GetWeakReferenceTargetSafe(_weakEventSource); } }

		public TInstance Instance { get { return CoreUtilities.GetWeakReferenceTargetSafe(_weakInstance) as TInstance; } }

		private Action<TInstance, object, TEventArgs> OnEventAction { get; set; }

		private Action<WeakEventHandler<TInstance, TEventSource, TEventArgs>, TEventSource> OnDetachAction { get; set; }

		public void OnEvent(object source, TEventArgs eventArgs)
		{
			// The target is read once into a local, which keeps it alive between the null check
			// and the call.
			TInstance instance = CoreUtilities.GetWeakReferenceTargetSafe(_weakInstance) as TInstance;

			if (instance != null)
			{
				if (this.OnEventAction != null)
					this.OnEventAction(instance, source, eventArgs);
			}
			else
				this.Detach();
		}

		public void Detach()
		{
			TEventSource eventSource = (TEventSource)CoreUtilities.GetWeakReferenceTargetSafe(_weakEventSource);
			// Unsubscribing is skipped when the source itself is gone. The action is then cleared,
			// so later calls to Detach do nothing.
			if (this.OnDetachAction != null && _weakEventSource.IsAlive)
				this.OnDetachAction(this, eventSource);

			this.OnDetachAction = null;
		}
	}

	/// <summary>
	/// Reduces the risk of memory leaks on the source event handler because it does not hold a
	/// strong reference to the instance.
	/// </summary>
	internal class WeakCollectionChangedHandler<TInstance> : WeakEventHandler<TInstance, INotifyCollectionChanged, NotifyCollectionChangedEventArgs> where TInstance : class
	{
		/// <summary>
		/// The caller must subscribe OnEvent to eventSource.CollectionChanged; the constructor only
		/// prepares the matching unsubscribe.
		/// </summary>
		public WeakCollectionChangedHandler(
			TInstance instance, INotifyCollectionChanged eventSource,
			Action<TInstance, object, NotifyCollectionChangedEventArgs> onEventAction)
			: base(
			instance,
			eventSource,
			onEventAction,
			(weakHandler, evSource) => evSource.CollectionChanged -= weakHandler.OnEvent)
		{ }
	}

	/// <summary>
	/// Reduces the risk of memory leaks on the source event handler because it does not hold a
	/// strong reference to the instance.
	/// </summary>
	internal class WeakPropertyChangedHandler<TInstance> : WeakEventHandler<TInstance, INotifyPropertyChanged, PropertyChangedEventArgs> where TInstance : class
	{
		public WeakPropertyChangedHandler(
			TInstance instance, INotifyPropertyChanged eventSource,
			Action<TInstance, object, PropertyChangedEventArgs> onEventAction)
			: base(
			instance,
			eventSource,
			onEventAction,
			(weakHandler, evSource) => evSource.PropertyChanged -= weakHandler.OnEvent)
		{ }
	}
}
