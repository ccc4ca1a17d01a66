/*
 * Exposes a toolbar button action as a WPF element whose CornerRadius and DisplayType dependency
 * properties mirror an inner implementation object. Setting either property runs its changed
 * callback. That callback pushes the new value into the implementation through SetInnerProperty,
 * together with the property's name. Changes in the other direction arrive in
 * OnImplementation_PropertyChanged. It copies the implementation's value back onto this element
 * with SetCurrentValue, lets the base class handle its own properties, and then raises a
 * property-change notification.
 */
using System.Runtime.CompilerServices;
using System.Windows;
using Infragistics.Reveal.Collections;
using Infragistics.Reveal.Controls.Layouts.Implementation;

namespace Infragistics.Reveal.Controls.Layouts
{
	public class ToolActionButton : ToolAction
	{
		#region Dependency Properties

		#region CornerRadius
		/// <summary>
		/// Identifies the <see cref="CornerRadius" /> dependency property.
		/// </summary>
		public static readonly DependencyProperty CornerRadiusProperty = DependencyPropertyUtilities.Register("CornerRadius"
			, typeof(double)
			, typeof(Infragistics.Reveal.Controls.Layouts.ToolActionButton)
			, double.NaN
			, delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
			{
				// Runs for every effective value change, whether it comes from code, a binding or
				// a style. The registered type is double, so the unboxing cast in the setter
				// matches. NaN stays the value until one is set.
				ToolActionButton.SetInnerProperty((ToolActionButton)d, e.NewValue,
								   (ToolActionButton c, object v) =>
								   {
									   c.Implementation.CornerRadius = (double)v;
								   }, "CornerRadius");
			}
		);
		#endregion //CornerRadius

		#region DisplayType
		/// <summary>
		/// Identifies the <see cref="DisplayType" /> dependency property.
		/// </summary>
		public static readonly DependencyProperty DisplayTypeProperty = DependencyPropertyUtilities.Register("DisplayType"
			, typeof(Infragistics.Reveal.Controls.Layouts.Implementation.ToolActionButtonDisplayType)
			, typeof(Infragistics.Reveal.Controls.Layouts.ToolActionButton)
			, Infragistics.Reveal.Controls.Layouts.Implementation.ToolActionButtonDisplayType.Raised
			, delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
			{
				// The property is registered with the enum type and defaults to Raised, so the
				// cast in the setter always receives a valid enum value.
				ToolActionButton.SetInnerProperty((ToolActionButton)d, e.NewValue,
								   (ToolActionButton c, object v) =>
								   {
									   c.Implementation.DisplayType = (Infragistics.Reveal.Controls.Layouts.Implementation.ToolActionButtonDisplayType)v;
								   }, "DisplayType");
			}
		);
		#endregion //DisplayType
		#endregion //Dependency Properties

		#region Constructor
		/// <summary>
		/// Creates a new implementation button, so each wrapper built this way gets its own inner
		/// object.
		/// </summary>
		public ToolActionButton()
			: this(new Infragistics.Reveal.Controls.Layouts.Implementation.ToolActionButton())
		{
		}

		/// <summary>
		/// Takes an existing implementation button and hands it to the base constructor.
		/// </summary>
		internal ToolActionButton(Infragistics.Reveal.Controls.Layouts.Implementation.ToolActionButton impl)
			: base(impl)
		{
		}
		#endregion //Constructor

		#region Implementation Access

		/// <summary>
		/// Hides the base Implementation with the button-specific type. The cast depends on
		/// _implementation holding the implementation ToolActionButton that both constructors pass
		/// to base.
		/// </summary>
		internal new Infragistics.Reveal.Controls.Layouts.Implementation.ToolActionButton Implementation
		{
			get
			{
				return (Infragistics.Reveal.Controls.Layouts.Implementation.ToolActionButton)_implementation;
			}
		}
		#endregion //Implementation Access

		#region Properties

		#region Public Properties

		#region CornerRadius

		/// <summary>
		/// Specifies the radius of the corner of the underlying button.
		/// </summary>
		/// <remarks>
		/// <para class="body">
		/// Default: <code>NaN</code>
		/// </para>
		/// </remarks>
		public double CornerRadius
		{
			get
			{
				return (double)this.GetValue(ToolActionButton.CornerRadiusProperty);
			}
			set
			{
				this.SetValue(ToolActionButton.CornerRadiusProperty, value);
			}
		}
		#endregion //CornerRadius

		#region DisplayType

		/// <summary>
		/// Gets/sets the value indicating what type of Toolbar button should represent the button action.
		/// </summary>
		public Infragistics.Reveal.Controls.Layouts.Implementation.ToolActionButtonDisplayType DisplayType
		{
			get
			{
				return (Infragistics.Reveal.Controls.Layouts.Implementation.ToolActionButtonDisplayType)this.GetValue(ToolActionButton.DisplayTypeProperty);
			}
			set
			{
				this.SetValue(ToolActionButton.DisplayTypeProperty, value);
			}
		}
		#endregion //DisplayType
		#endregion //Public Properties
		#endregion //Properties

		#region IInternalControl Members

		/// <summary>
		/// Handles changes reported by the implementation: it first syncs this element's dependency
		/// properties, then defers to the base, then notifies listeners.
		/// </summary>
		internal override void OnImplementation_PropertyChanged(string propertyName)
		{
			switch (propertyName)
			{
				// A null or empty name follows the INotifyPropertyChanged convention for "all
				// properties changed", so both values are resynced.
				case null:
				case "":
					// SetCurrentValue changes the effective value without replacing a binding or
					// local value set on this element, so a binding on CornerRadius keeps working
					// after the update.
					this.SetCurrentValue(ToolActionButton.CornerRadiusProperty, this.Implementation.CornerRadius);
					this.SetCurrentValue(ToolActionButton.DisplayTypeProperty, this.Implementation.DisplayType);
					break;
				case "CornerRadius":
					this.SetCurrentValue(ToolActionButton.CornerRadiusProperty, this.Implementation.CornerRadius);
					break;
				case "DisplayType":
					this.SetCurrentValue(ToolActionButton.DisplayTypeProperty, this.Implementation.DisplayType);
					break;
			}
			// The base class handles the properties it defines before this type raises
			// notifications for its own names.
			base.OnImplementation_PropertyChanged(propertyName);
			// Notifications come after the dependency properties are updated, so handlers that
			// read CornerRadius or DisplayType see the new value. A null or empty name raises
			// nothing in this switch.
			switch (propertyName)
			{
				case "CornerRadius":
				case "DisplayType":
				
					this.OnPropertyChanged(propertyName);
					break;
			}
		}
		#endregion //IInternalControl Members
	}
}
