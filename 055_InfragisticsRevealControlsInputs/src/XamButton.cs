using Infragistics.Reveal.Controls.DataVisualization.Implementation;
using Infragistics.Reveal.Controls.Inputs.ExportData;
using Infragistics.Reveal.Controls.Inputs.Implementation;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Threading;

namespace Infragistics.Reveal.Controls.Inputs
{
	/// <summary>
	/// A button control is a clickable region of the UI.
	/// </summary>
	public partial class XamButton : ContentControl, System.ComponentModel.INotifyPropertyChanged, System.Runtime.CompilerServices.IWidgetExternalObject
	{
		#region Public Properties

		#region OutlinedRestingElevation
		/// <summary>
		/// Gets or sets OutlinedRestingElevation value.
		/// </summary>
		public int OutlinedRestingElevation
		{
			get
			{
				// Every property accessor unboxes the dependency property value with a direct
				// cast. A stored value of another type throws InvalidCastException here rather
				// than being converted.
				return (int)this.GetValue( OutlinedRestingElevationProperty );
			}
			set
			{
				this.SetValue( OutlinedRestingElevationProperty, value );
			}
		}
		#endregion //OutlinedRestingElevation

		#region OutlinedRippleColor
		/// <summary>
		/// Gets or sets OutlinedRippleColor value.
		/// </summary>
		public Brush OutlinedRippleColor
		{
			get
			{
				return (Brush)this.GetValue( OutlinedRippleColorProperty );
			}
			set
			{
				this.SetValue( OutlinedRippleColorProperty, value );
			}
		}
		#endregion //OutlinedRippleColor

		#region OutlinedTextColor
		/// <summary>
		/// Gets or sets OutlinedTextColor value.
		/// </summary>
		public Brush OutlinedTextColor
		{
			get
			{
				return (Brush)this.GetValue( OutlinedTextColorProperty );
			}
			set
			{
				this.SetValue( OutlinedTextColorProperty, value );
			}
		}
		#endregion //OutlinedTextColor

		#region RaisedBackgroundColor
		/// <summary>
		/// Gets or sets RaisedBackgroundColor value.
		/// </summary>
		public Brush RaisedBackgroundColor
		{
			get
			{
				return (Brush)this.GetValue( RaisedBackgroundColorProperty );
			}
			set
			{
				this.SetValue( RaisedBackgroundColorProperty, value );
			}
		}
		#endregion //RaisedBackgroundColor

		#region RaisedBorderColor
		/// <summary>
		/// Gets or sets RaisedBorderColor value.
		/// </summary>
		public Brush RaisedBorderColor
		{
			get
			{
				return (Brush)this.GetValue( RaisedBorderColorProperty );
			}
			set
			{
				this.SetValue( RaisedBorderColorProperty, value );
			}
		}
		#endregion //RaisedBorderColor

		#region RaisedBorderWidth
		/// <summary>
		/// Gets or sets RaisedBorderWidth value.
		/// </summary>
		public double RaisedBorderWidth
		{
			get
			{
				// Border width is a double in device-independent units. No range check is made
				// here, so zero or negative values are left for the dependency property metadata
				// or the renderer to handle.
				return (double)this.GetValue( RaisedBorderWidthProperty );
			}
			set
			{
				this.SetValue( RaisedBorderWidthProperty, value );
			}
		}
		#endregion //RaisedBorderWidth

		#region RaisedCornerRadius
		/// <summary>
		/// Gets or sets RaisedCornerRadius value.
		/// </summary>
		public CornerRadius RaisedCornerRadius
		{
			get
			{
				// CornerRadius is a struct, so this getter never returns null. An unset value
				// comes back as the registered default.
				return (CornerRadius)this.GetValue( RaisedCornerRadiusProperty );
			}
			set
			{
				this.SetValue( RaisedCornerRadiusProperty, value );
			}
		}
		#endregion //RaisedCornerRadius

		#region RaisedDisabledBackgroundColor
		/// <summary>
		/// Gets or sets RaisedDisabledBackgroundColor value.
		/// </summary>
		public Brush RaisedDisabledBackgroundColor
		{
			get
			{
				return (Brush)this.GetValue( RaisedDisabledBackgroundColorProperty );
			}
			set
			{
				this.SetValue( RaisedDisabledBackgroundColorProperty, value );
			}
		}
		#endregion //RaisedDisabledBackgroundColor

		#region RaisedDisabledBorderColor
		/// <summary>
		/// Gets or sets RaisedDisabledBorderColor value.
		/// </summary>
		public Brush RaisedDisabledBorderColor
		{
			get
			{
				return (Brush)this.GetValue( RaisedDisabledBorderColorProperty );
			}
			set
			{
				this.SetValue( RaisedDisabledBorderColorProperty, value );
			}
		}
		#endregion //RaisedDisabledBorderColor

		#region RaisedDisabledElevation
		/// <summary>
		/// Gets or sets RaisedDisabledElevation value.
		/// </summary>
		public int RaisedDisabledElevation
		{
			get
			{
				// Elevations are plain ints with no clamping in the setter. Separate values are
				// kept for resting, hover, focus and disabled, for both the raised and the
				// outlined looks.
				return (int)this.GetValue( RaisedDisabledElevationProperty );
			}
			set
			{
				this.SetValue( RaisedDisabledElevationProperty, value );
			}
		}
		#endregion //RaisedDisabledElevation

		#region RaisedDisabledTextColor
		/// <summary>
		/// Gets or sets RaisedDisabledTextColor value.
		/// </summary>
		public Brush RaisedDisabledTextColor
		{
			get
			{
				return (Brush)this.GetValue( RaisedDisabledTextColorProperty );
			}
			set
			{
				this.SetValue( RaisedDisabledTextColorProperty, value );
			}
		}
		#endregion //RaisedDisabledTextColor

		#region RaisedFocusBackgroundColor
		/// <summary>
		/// Gets or sets RaisedFocusBackgroundColor value.
		/// </summary>
		public Brush RaisedFocusBackgroundColor
		{
			get
			{
				return (Brush)this.GetValue( RaisedFocusBackgroundColorProperty );
			}
			set
			{
				this.SetValue( RaisedFocusBackgroundColorProperty, value );
			}
		}
		#endregion //RaisedFocusBackgroundColor

		#region RaisedFocusElevation
		/// <summary>
		/// Gets or sets RaisedFocusElevation value.
		/// </summary>
		public int RaisedFocusElevation
		{
			get
			{
				return (int)this.GetValue( RaisedFocusElevationProperty );
			}
			set
			{
				this.SetValue( RaisedFocusElevationProperty, value );
			}
		}
		#endregion //RaisedFocusElevation

		#region RaisedFocusTextColor
		/// <summary>
		/// Gets or sets RaisedFocusTextColor value.
		/// </summary>
		public Brush RaisedFocusTextColor
		{
			get
			{
				return (Brush)this.GetValue( RaisedFocusTextColorProperty );
			}
			set
			{
				this.SetValue( RaisedFocusTextColorProperty, value );
			}
		}
		#endregion //RaisedFocusTextColor

		#region RaisedHoverBackgroundColor
		/// <summary>
		/// Gets or sets RaisedHoverBackgroundColor value.
		/// </summary>
		public Brush RaisedHoverBackgroundColor
		{
			get
			{
				return (Brush)this.GetValue( RaisedHoverBackgroundColorProperty );
			}
			set
			{
				this.SetValue( RaisedHoverBackgroundColorProperty, value );
			}
		}
		#endregion //RaisedHoverBackgroundColor

		#region RaisedHoverElevation
		/// <summary>
		/// Gets or sets RaisedHoverElevation value.
		/// </summary>
		public int RaisedHoverElevation
		{
			get
			{
				return (int)this.GetValue( RaisedHoverElevationProperty );
			}
			set
			{
				this.SetValue( RaisedHoverElevationProperty, value );
			}
		}
		#endregion //RaisedHoverElevation

		#region RaisedHoverTextColor
		/// <summary>
		/// Gets or sets RaisedHoverTextColor value.
		/// </summary>
		public Brush RaisedHoverTextColor
		{
			get
			{
				return (Brush)this.GetValue( RaisedHoverTextColorProperty );
			}
			set
			{
				this.SetValue( RaisedHoverTextColorProperty, value );
			}
		}
		#endregion //RaisedHoverTextColor

		#region RaisedRestingElevation
		/// <summary>
		/// Gets or sets RaisedRestingElevation value.
		/// </summary>
		public int RaisedRestingElevation
		{
			get
			{
				return (int)this.GetValue( RaisedRestingElevationProperty );
			}
			set
			{
				this.SetValue( RaisedRestingElevationProperty, value );
			}
		}
		#endregion //RaisedRestingElevation

		#region RaisedRippleColor
		/// <summary>
		/// Gets or sets RaisedRippleColor value.
		/// </summary>
		public Brush RaisedRippleColor
		{
			get
			{
				return (Brush)this.GetValue( RaisedRippleColorProperty );
			}
			set
			{
				this.SetValue( RaisedRippleColorProperty, value );
			}
		}
		#endregion //RaisedRippleColor

		#region RaisedTextColor
		/// <summary>
		/// Gets or sets RaisedTextColor value.
		/// </summary>
		public Brush RaisedTextColor
		{
			get
			{
				return (Brush)this.GetValue( RaisedTextColorProperty );
			}
			set
			{
				this.SetValue( RaisedTextColorProperty, value );
			}
		}
		#endregion //RaisedTextColor

		#region RestingElevation
		/// <summary>
		/// Gets or sets RestingElevation value.
		/// </summary>
		public int RestingElevation
		{
			get
			{
				return (int)this.GetValue( RestingElevationProperty );
			}
			set
			{
				this.SetValue( RestingElevationProperty, value );
			}
		}
		#endregion //RestingElevation

		#region RippleColor
		/// <summary>
		/// Gets or sets RippleColor value.
		/// </summary>
		public Brush RippleColor
		{
			get
			{
				// RippleColor and TextColor are general settings, alongside the look-specific ones
				// such as RaisedRippleColor and OutlinedRippleColor. This file does not show which
				// of them wins when both are set.
				return (Brush)this.GetValue( RippleColorProperty );
			}
			set
			{
				this.SetValue( RippleColorProperty, value );
			}
		}
		#endregion //RippleColor

		#region TextColor
		/// <summary>
		/// Gets or sets TextColor value.
		/// </summary>
		public Brush TextColor
		{
			get
			{
				// Brush values may be null, and the cast passes null through. Nothing in this
				// getter or its setter substitutes a fallback brush.
				return (Brush)this.GetValue( TextColorProperty );
			}
			set
			{
				this.SetValue( TextColorProperty, value );
			}
		}
		#endregion //TextColor

		#endregion //Public Properties	

		#region Public Methods

		#region ExportSerializedVisualModel
		/// <summary>
		/// Generates <see cref="ButtonVisualModelExport"/> object and serializes it into <see cref="string"/>.
		/// </summary>
		/// <returns>Serialized string that contains data about visual element's current state.</returns>
		public string ExportSerializedVisualModel()
		{
			// Serialization is done entirely by Implementation, so the string reflects the state
			// that Implementation holds at the time of the call, not any values cached on this
			// control.
			return this.Implementation.ExportSerializedVisualModel();
		}
		#endregion //ExportSerializedVisualModel

		#region ExportVisualModel
		/// <summary>
		/// Generates <see cref="ButtonVisualModelExport"/> that holds information about the current state of the <see cref="XamButton"/>.
		/// </summary>
		/// <returns>An <see cref="ButtonVisualModelExport"/> that represents the current state of the <see cref="XamButton"/>.</returns>
		public Infragistics.Reveal.Controls.Inputs.ExportData.ButtonVisualModelExport ExportVisualModel()
		{
			// Returns a ButtonVisualModelExport snapshot built by Implementation from its current
			// state.
			return this.Implementation.ExportVisualModel();
		}
		#endregion //ExportVisualModel

		#region OnAttachedToUI
		/// <summary>
		/// This method will be called when the visualization is connected to a report visual host
		/// </summary>
		public void OnAttachedToUI()
		{
			// Called by the host when the control is attached. The call is passed on without any
			// guard, so a repeated attach reaches Implementation a second time.
			this.Implementation.OnAttachedToUI();
		}
		#endregion //OnAttachedToUI



		#region OnDetachedFromUI
		/// <summary>
		/// This method will be called when the visualization is disconnected from a report visual host
		/// </summary>
		public void OnDetachedFromUI()
		{
			// The counterpart to OnAttachedToUI. Detach is likewise passed on unchanged, and
			// matching it with an earlier attach is left to the host and to Implementation.
			this.Implementation.OnDetachedFromUI();
		}
		#endregion //OnDetachedFromUI

		#endregion //Public Methods	

		#region Private Methods

		#region OnCreateImplementation
		/// <summary>
		/// Runs while the control is being constructed. The style key has to be set here, before
		/// the template is applied, so that XamButton's own default style is picked up instead of
		/// the ContentControl style.
		/// </summary>
		private void OnCreateImplementation()
		{
			this.DefaultStyleKey = typeof( XamButton );
			// SizeChanged is subscribed once per construction, and nothing in this file removes
			// the handler. If this method ran again on the same instance, the handler would be
			// attached a second time.
			this.SizeChanged += XamButton_SizeChanged;
			// A fresh Grid is built for every instance and handed to Implementation, which draws
			// into it. If ProvideContainer ran before this line, it would receive whatever
			// _contentGrid already held, which is null on first construction.
			_contentGrid = new Grid();
			this.Implementation.ProvideContainer( _contentGrid );
		}
		#endregion //OnCreateImplementation

		#region OnImplementation_PropertyChangedImpl
		/// <summary>
		/// Relays property changes raised by Implementation to the control. When a change names the
		/// property this control is itself pushing down (_innerPropertyBeingSet), it is dropped.
		/// Without that check, setting a property here would echo back up and set it again,
		/// looping.
		/// </summary>
		private void OnImplementation_PropertyChangedImpl( object sender, System.ComponentModel.PropertyChangedEventArgs e )
		{
			// Plain string comparison. If _innerPropertyBeingSet is null, only a change whose
			// PropertyName is also null is suppressed, so normal named changes still pass through.
			if ( e.PropertyName == _innerPropertyBeingSet )
				return;

			this.OnImplementation_PropertyChanged( e.PropertyName );
		}
		#endregion //OnImplementation_PropertyChangedImpl

		#endregion //Private Methods	
	}
}
