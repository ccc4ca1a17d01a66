using System;

using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;

using Infragistics.Framework;
using Infragistics.Reveal;
using impl = Infragistics.Reveal.Controls.Inputs.Implementation;

namespace Infragistics.Reveal.Controls.Inputs
{	
	public class InputChangeEventArgs : EventArgs, IWidgetExternalObject
	{	
		internal readonly impl::InputChangeEventArgs _implementation;

		protected string _innerPropertyBeingSet;

        #region Constructors
        /// <summary>
		/// Initializes a new instance of the InputChangeEventArgs class.
		/// </summary>
		public InputChangeEventArgs() : this(new impl::InputChangeEventArgs())
		{
		}

		internal InputChangeEventArgs(impl::InputChangeEventArgs impl)
		{
			_implementation = impl;
			// Links the implementation back to this wrapper.
			_implementation.ExternalObject = this;
			// Forwarding is hooked only when the implementation raises PropertyChanged. Otherwise
			// OnImplementation_PropertyChanged is never called.
			var inpc = _implementation as INotifyPropertyChanged;
			if (inpc != null)
				inpc.PropertyChanged += OnImplementation_PropertyChangedImpl;
		}

		internal impl::InputChangeEventArgs Implementation
		{
			get { return _implementation; }
		}
        #endregion //Constructors

		#region Methods
		#endregion Methods

		#region Events
		#endregion Events

		#region Properties

		#region IsCompositionInProgress
		/// <summary>
		/// Gets value indicating whether text is currently being entered and the <see cref="XamInput"/> will not select the final value.
		/// </summary>
		/// <remarks>
		/// <para class="body">
		/// Typically this property will be false.  However, if the method used to enter text involves multiple steps then the value 
		/// may be true when the text data is NOT final and the select should be ignored.  For example, if the method to enter text is
		/// using a voice to text library, iPhone or other software that uses multiple phases to determine the text value then the value 
		/// may be true.
		/// </para>
		/// </remarks>
		public bool IsCompositionInProgress
		{
			get { return this.Implementation.IsCompositionInProgress; }
		}
		#endregion //IsCompositionInProgress

		#region Value
		/// <summary>
		/// Gets value indicating what the value of the control has changed to.
		/// </summary>
		public string Value
		{
			get { return this.Implementation.Value; }
		}
		#endregion //Value

		#endregion Properties

		#region InternalObject

		object IWidgetExternalObject.InternalObject { get { return this.Implementation; } }

		#endregion //InternalObject

		#region Event Handlers

		private void OnImplementation_PropertyChangedImpl(object sender, PropertyChangedEventArgs e)
		{
			// Skips the notice for the property that SetInnerProperty is writing right now, so a
			// value pushed in from this side is not handed back as an outside change.
			if (e.PropertyName == _innerPropertyBeingSet)
				return;

			OnImplementation_PropertyChanged(e.PropertyName);
		}

		/// <summary>
		/// Does nothing here. Derived types override it to react to implementation changes.
		/// </summary>
		internal virtual void OnImplementation_PropertyChanged(string propertyName) { }

		#endregion //Event Handlers

		#region Base Class Overrides

		#endregion //Base Class Overrides

	    internal static void SetInnerProperty<T>(T d, object newValue, Action<T,object> setter, string propertyName) where T : InputChangeEventArgs
	    {
            // The name in force before this call is restored in the finally block. Nested calls
            // get the outer name back, and an exception from the setter never leaves a name
            // suppressed.
            string was = d._innerPropertyBeingSet;
            d._innerPropertyBeingSet = propertyName;
	        try
	        {
                setter(d, newValue);
	        }
	        finally
	        {
                d._innerPropertyBeingSet = was;
	        }
	    }
	}
}
