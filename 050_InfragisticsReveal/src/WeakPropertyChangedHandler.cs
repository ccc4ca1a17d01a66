/*
 * Specializes the weak event handler base for PropertyChanged notifications from an
 * INotifyPropertyChanged source.
 */
using System;
using System.ComponentModel;

namespace Infragistics.Reveal
{
	internal class WeakPropertyChangedHandler<TInstance> : 
		WeakEventHandler<TInstance, INotifyPropertyChanged, PropertyChangedEventArgs> where TInstance : class
	{
		public WeakPropertyChangedHandler(TInstance instance, INotifyPropertyChanged eventSource, Action<TInstance, object, PropertyChangedEventArgs> onEventAction) 
			: base(instance, eventSource, onEventAction, (weakHandler, evSource) => 
				{
					evSource.PropertyChanged -= weakHandler.OnEvent;
				})
		{
		}
	}
}
