using System;
using System.ComponentModel;
using System.Windows;
using System.Runtime.CompilerServices;
using Infragistics.Reveal.Controls.Layouts.Implementation;

namespace Infragistics.Reveal.Controls.Layouts
{
	/// <summary>
	/// Read-only wrapper around the implementation ToolActionEventDetail. Every getter reads
	/// straight from the implementation, so values reflect its current state and nothing is cached.
	/// </summary>
	public class ToolActionEventDetail : IWidgetExternalObject
	{
		#region Member Variables

		internal readonly Infragistics.Reveal.Controls.Layouts.Implementation.ToolActionEventDetail _implementation;
		protected string _innerPropertyBeingSet;
		#endregion //Member Variables

		#region Constructor
		public ToolActionEventDetail()
			: this(new Infragistics.Reveal.Controls.Layouts.Implementation.ToolActionEventDetail())
		{
		}

		/// <summary>
		/// Wraps an existing implementation object; the public constructor creates a fresh one
		/// instead.
		/// </summary>
		internal ToolActionEventDetail(Infragistics.Reveal.Controls.Layouts.Implementation.ToolActionEventDetail impl)
		{
			this._implementation = impl;

			_implementation.ExternalObject = this;

			// The wrapper listens for changes only when the implementation implements
			// INotifyPropertyChanged. Otherwise OnImplementation_PropertyChanged is never called.
			System.ComponentModel.INotifyPropertyChanged inotify = _implementation as System.ComponentModel.INotifyPropertyChanged;
			if (inotify != null)
				inotify.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(OnImplementation_PropertyChangedImpl);
		}
		#endregion //Constructor

		#region Implementation Access

		internal Infragistics.Reveal.Controls.Layouts.Implementation.ToolActionEventDetail Implementation
		{
			get
			{
				return _implementation;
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
			if (e.PropertyName == _innerPropertyBeingSet)
				return;

			this.OnImplementation_PropertyChanged(e.PropertyName);
		}

		internal virtual void OnImplementation_PropertyChanged(string propertyName)
		{
		}

		/// <summary>
		/// Saves the previous name and restores it in finally, so nested calls unwind correctly and
		/// a throwing setter does not leave the name set.
		/// </summary>
		internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object> setter, string propertyName) where T : ToolActionEventDetail
		{
			string oldValue = d._innerPropertyBeingSet;
			d._innerPropertyBeingSet = propertyName;

			try
			{
				setter(d, newValue);
			}
			finally
			{
				d._innerPropertyBeingSet = oldValue;
			}
		}

		#region ActionId

		/// <summary>
		/// Identifies the action which fired the event.
		/// </summary>
		public string ActionId
		{
			get
			{
				return this.Implementation.ActionId;
			}
		}
		#endregion //ActionId

		#region ActionType

		/// <summary>
		/// Identifies the type of the action which fired the event.
		/// </summary>
		public Infragistics.Reveal.Controls.Toolbar.ToolActionType ActionType
		{
			get
			{
				return this.Implementation.ActionType;
			}
		}
		#endregion //ActionType

		#region BoolValue

		/// <summary>
		/// Gets the new state of a checkbox like action, true for checked and false for unchecked.
		/// </summary>
		public bool BoolValue
		{
			get
			{
				return this.Implementation.BoolValue;
			}
		}
		#endregion //BoolValue

		#region DateTimeValue

		/// <summary>
		/// Gets the date value returned from the action.
		/// </summary>
		public DateTime DateTimeValue
		{
			get
			{
				return this.Implementation.DateTimeValue;
			}
		}
		#endregion //DateTimeValue

		#region IsModified

		/// <summary>
		/// Identifies whether an action is 'modified'.
		/// </summary>
		public bool IsModified
		{
			get
			{
				return this.Implementation.IsModified;
			}
		}
		#endregion //IsModified

		#region NumberValue

		/// <summary>
		/// Gets the numeric value returned from the action.
		/// </summary>
		public double NumberValue
		{
			get
			{
				return this.Implementation.NumberValue;
			}
		}
		#endregion //NumberValue

		#region UntypedValue

		/// <summary>
		/// Gets the value returned from the action in an untyped manner.
		/// </summary>
		public object UntypedValue
		{
			get
			{
				return this.Implementation.UntypedValue;
			}
		}
		#endregion //UntypedValue
		#endregion //Properties
	}
}
