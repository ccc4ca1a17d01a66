/*
 * Exposes focus events that are relayed from an inner implementation object, raises
 * property-change notifications, and places a content grid inside the template's content part. The
 * control subscribes to the implementation's focus events only while at least one outside handler
 * is attached. SetInnerProperty records which property is being set for as long as a setter runs,
 * so other code can check it.
 */
using System;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Markup;
using System.Windows.Media.Animation;
using System.Runtime.CompilerServices;
using Infragistics.Reveal.Controls.Inputs.Implementation;

namespace Infragistics.Reveal.Controls.Inputs
{
	public partial class XamInputGroup : Control, INotifyPropertyChanged, IWidgetExternalObject
	{
		#region Methods

			#region Internal Methods

		internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object> setter, string propertyName)
			where T : XamInputGroup
		{
			// Keeping the previous name supports nested calls: if setting "A" leads to setting
			// "B", the field holds "A" again once B's setter returns. The finally block restores
			// it even if the setter throws.
			var oldValue = d._innerPropertyBeingSet;
			d._innerPropertyBeingSet = propertyName;
			try
			{
				setter.Invoke(d, newValue);
			}
			finally
			{
				d._innerPropertyBeingSet = oldValue;
			}
		}


			#endregion // Internal Methods
		
		#endregion // Methods

		#region Events

		#region Implementation

		private void OnGotFocus(object sender, EventArgs e)
		{
			this.OnGotFocus(e);
		}

		#endregion //Implementation

		#region GotFocus Event

		protected virtual void OnGotFocus(EventArgs e)
		{
			// The delegate is copied to a local first, so a handler removed between the null check
			// and the call cannot cause a null invocation.
			var handler = _gotFocus;
			if (handler != null)
				handler(this, e);
		}

		#region Event Declaration			

		/// <summary>
		/// Occurs when the control receives focus.
		/// </summary>
		public event EventHandler<EventArgs> GotFocus
		{
			add
			{
				var oldHandler = _gotFocus;
				_gotFocus += value;
				// The control subscribes to Implementation only when the handler list goes from
				// empty to non-empty. Without this check, a second handler would subscribe again
				// and every focus change would raise GotFocus twice.
				if (_gotFocus != null && oldHandler == null)
					this.Implementation.GotFocus += OnGotFocus;
			}
			remove
			{
				var oldHandler = _gotFocus;
				_gotFocus -= value;
				// The control unsubscribes only when the last outside handler is removed.
				if (_gotFocus == null && oldHandler != null)
					this.Implementation.GotFocus -= OnGotFocus;
			}
		}

		#endregion //Event Declaration	
		
		#endregion //GotFocus Event

		#region LostFocus Event

		private void OnLostFocus(object sender, EventArgs e)
		{
			this.OnLostFocus(e);
		}

		protected virtual void OnLostFocus(EventArgs e)
		{
			var handler = _lostFocus;
			if (handler != null)
				handler(this, e);
		}

		#region Event Declaration			

		/// <summary>
		/// Occurs when the control loses focus.
		/// </summary>
		public event EventHandler<EventArgs> LostFocus
		{
			add
			{
				var oldHandler = _lostFocus;
				_lostFocus += value;
				// This uses the same lazy relay as GotFocus.
				if (_lostFocus != null && oldHandler == null)
					this.Implementation.LostFocus += OnLostFocus;
			}
			remove
			{
				var oldHandler = _lostFocus;
				_lostFocus -= value;
				if (_lostFocus == null && oldHandler != null)
					this.Implementation.LostFocus -= OnLostFocus;
			}
		}

		#endregion //Event Declaration	
		
		#endregion //LostFocus Event

		#region INotifyPropertyChanged

		protected virtual void OnPropertyChanged(string propertyName)
		{
			var handler = _propertyChanged;
			if (handler != null)
				handler(this, new PropertyChangedEventArgs(propertyName));
		}

		/// <summary>
		/// Occurs when a property value changes.
		/// </summary>
		public event PropertyChangedEventHandler PropertyChanged
		{
			add
			{
				_propertyChanged += value;
			}
			remove
			{
				_propertyChanged -= value;
			}
		}

		#endregion //INotifyPropertyChanged				
		
		#endregion //Events


		internal ContentControl RootContent { get; set; }



		private void XamInputGroup_SizeChanged(object sender, SizeChangedEventArgs e)
		{
		}

		public override void OnApplyTemplate()
		{
			base.OnApplyTemplate();
			// The grid is detached from the old part first, because a WPF element can be the
			// content of only one parent when the template is applied again.
			if (this.RootContent != null)
				this.RootContent.Content = null;
			// The template must supply a ContentControl named PART_CONTENT.
			this.RootContent = (ContentControl)this.GetTemplateChild("PART_CONTENT");
			this.RootContent.Content = _contentGrid;
		}

		public void ProvideContainer(object container)
		{
			this.Implementation.ProvideContainer(container);
		}
	}
}
