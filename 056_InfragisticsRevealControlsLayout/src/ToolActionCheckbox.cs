/*
 * Exposes a toolbar checkbox action for WPF. It presents IsChecked and four brushes, for the
 * checked and unchecked background and border, as dependency properties tied to an inner
 * implementation object. Each writable property pushes its new value inward through
 * SetInnerProperty from its changed callback. Four read-only Actual brushes have no callback and
 * are written in this class only from OnImplementation_PropertyChanged, through private property
 * keys. That method handles every change reported by the implementation. It copies the reported
 * value into the matching dependency property, lets the base class handle its own names, and then
 * raises a notification for the names this class owns.
 */
using System;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Media;
using Infragistics.Reveal.Collections;
using Infragistics.Reveal.Controls.Layouts.Implementation;

namespace Infragistics.Reveal.Controls.Layouts
{
	public class ToolActionCheckbox : ToolAction
	{
		#region Dependency Properties

		#region ActualCheckedBackgroundColor
		/// <summary>
		/// Registers the property as read-only, with no default brush and no changed callback. The
		/// key stays private, so only code inside this class can write the value.
		/// </summary>
		private static readonly DependencyPropertyKey ActualCheckedBackgroundColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualCheckedBackgroundColor"
			, typeof(Brush)
			, typeof(Infragistics.Reveal.Controls.Layouts.ToolActionCheckbox)
			, null
			, null
		);

		/// <summary>
		/// Identifies the <see cref="ActualCheckedBackgroundColor" /> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualCheckedBackgroundColorProperty = ToolActionCheckbox.ActualCheckedBackgroundColorPropertyKey.DependencyProperty;
		#endregion //ActualCheckedBackgroundColor

		#region ActualCheckedBorderColor
		/// <summary>
		/// Same read-only pattern as the checked background, here for the border brush used in the
		/// checked state.
		/// </summary>
		private static readonly DependencyPropertyKey ActualCheckedBorderColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualCheckedBorderColor"
			, typeof(Brush)
			, typeof(Infragistics.Reveal.Controls.Layouts.ToolActionCheckbox)
			, null
			, null
		);

		/// <summary>
		/// Identifies the <see cref="ActualCheckedBorderColor" /> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualCheckedBorderColorProperty = ToolActionCheckbox.ActualCheckedBorderColorPropertyKey.DependencyProperty;
		#endregion //ActualCheckedBorderColor

		#region ActualUncheckedBackgroundColor
		/// <summary>
		/// Read-only background brush for the unchecked state. It is filled from the implementation
		/// through this private key.
		/// </summary>
		private static readonly DependencyPropertyKey ActualUncheckedBackgroundColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualUncheckedBackgroundColor"
			, typeof(Brush)
			, typeof(Infragistics.Reveal.Controls.Layouts.ToolActionCheckbox)
			, null
			, null
		);

		/// <summary>
		/// Identifies the <see cref="ActualUncheckedBackgroundColor" /> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualUncheckedBackgroundColorProperty = ToolActionCheckbox.ActualUncheckedBackgroundColorPropertyKey.DependencyProperty;
		#endregion //ActualUncheckedBackgroundColor

		#region ActualUncheckedBorderColor
		/// <summary>
		/// Read-only border brush for the unchecked state. It is filled from the implementation
		/// through this private key.
		/// </summary>
		private static readonly DependencyPropertyKey ActualUncheckedBorderColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualUncheckedBorderColor"
			, typeof(Brush)
			, typeof(Infragistics.Reveal.Controls.Layouts.ToolActionCheckbox)
			, null
			, null
		);

		/// <summary>
		/// Identifies the <see cref="ActualUncheckedBorderColor" /> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualUncheckedBorderColorProperty = ToolActionCheckbox.ActualUncheckedBorderColorPropertyKey.DependencyProperty;
		#endregion //ActualUncheckedBorderColor
		
		#region CheckedBackgroundColor
		/// <summary>
		/// Identifies the <see cref="CheckedBackgroundColor" /> dependency property.
		/// </summary>
		public static readonly DependencyProperty CheckedBackgroundColorProperty = DependencyPropertyUtilities.Register("CheckedBackgroundColor"
			, typeof(Brush)
			, typeof(Infragistics.Reveal.Controls.Layouts.ToolActionCheckbox)
			, null
			, delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
			{
				// Forwards the brush to the implementation. A null brush, which is also the
				// default, passes through unchanged, because casting null to Brush succeeds.
				ToolActionCheckbox.SetInnerProperty((ToolActionCheckbox)d, e.NewValue,
								   (ToolActionCheckbox c, object v) =>
								   {
									   c.Implementation.CheckedBackgroundColor = (Brush)v;
								   }, "CheckedBackgroundColor");
			}
		);
		#endregion //CheckedBackgroundColor

		#region CheckedBorderColor
		/// <summary>
		/// Identifies the <see cref="CheckedBorderColor" /> dependency property.
		/// </summary>
		public static readonly DependencyProperty CheckedBorderColorProperty = DependencyPropertyUtilities.Register("CheckedBorderColor"
			, typeof(Brush)
			, typeof(Infragistics.Reveal.Controls.Layouts.ToolActionCheckbox)
			, null
			, delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
			{
				// Forwards the checked border brush the same way. Null is passed on as is.
				ToolActionCheckbox.SetInnerProperty((ToolActionCheckbox)d, e.NewValue,
								   (ToolActionCheckbox c, object v) =>
								   {
									   c.Implementation.CheckedBorderColor = (Brush)v;
								   }, "CheckedBorderColor");
			}
		);
		#endregion //CheckedBorderColor

		#region IsChecked
		/// <summary>
		/// Identifies the <see cref="IsChecked" /> dependency property.
		/// </summary>
		public static readonly DependencyProperty IsCheckedProperty = DependencyPropertyUtilities.Register("IsChecked"
			, typeof(System.Boolean)
			, typeof(Infragistics.Reveal.Controls.Layouts.ToolActionCheckbox)
			, false
			, delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
			{
				// The property is registered as bool with a default of false, so the unboxing cast
				// in the setter always receives a bool.
				ToolActionCheckbox.SetInnerProperty((ToolActionCheckbox)d, e.NewValue,
								   (ToolActionCheckbox c, object v) =>
								   {
									   c.Implementation.IsChecked = (bool)v;
								   }, "IsChecked");
			}
		);
		#endregion //IsChecked

		#region UncheckedBackgroundColor
		/// <summary>
		/// Identifies the <see cref="UncheckedBackgroundColor" /> dependency property.
		/// </summary>
		public static readonly DependencyProperty UncheckedBackgroundColorProperty = DependencyPropertyUtilities.Register("UncheckedBackgroundColor"
			, typeof(Brush)
			, typeof(Infragistics.Reveal.Controls.Layouts.ToolActionCheckbox)
			, null
			, delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
			{
				// Forwards the unchecked background brush to the implementation, including null.
				ToolActionCheckbox.SetInnerProperty((ToolActionCheckbox)d, e.NewValue,
								   (ToolActionCheckbox c, object v) =>
								   {
									   c.Implementation.UncheckedBackgroundColor = (Brush)v;
								   }, "UncheckedBackgroundColor");
			}
		);
		#endregion //UncheckedBackgroundColor

		#region UncheckedBorderColor
		/// <summary>
		/// Identifies the <see cref="UncheckedBorderColor" /> dependency property.
		/// </summary>
		public static readonly DependencyProperty UncheckedBorderColorProperty = DependencyPropertyUtilities.Register("UncheckedBorderColor"
			, typeof(Brush)
			, typeof(Infragistics.Reveal.Controls.Layouts.ToolActionCheckbox)
			, null
			, delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
			{
				// Forwards the unchecked border brush to the implementation, including null.
				ToolActionCheckbox.SetInnerProperty((ToolActionCheckbox)d, e.NewValue,
								   (ToolActionCheckbox c, object v) =>
								   {
									   c.Implementation.UncheckedBorderColor = (Brush)v;
								   }, "UncheckedBorderColor");
			}
		);
		#endregion //UncheckedBorderColor
		#endregion //Dependency Properties

		#region Constructor
		/// <summary>
		/// Creates a new implementation checkbox, so each wrapper built this way gets its own inner
		/// object.
		/// </summary>
		public ToolActionCheckbox()
			: this(new Infragistics.Reveal.Controls.Layouts.Implementation.ToolActionCheckbox())
		{
		}

		/// <summary>
		/// Takes an existing implementation checkbox and hands it to the base constructor.
		/// </summary>
		internal ToolActionCheckbox(Infragistics.Reveal.Controls.Layouts.Implementation.ToolActionCheckbox impl)
			: base(impl)
		{
		}
		#endregion //Constructor

		#region Implementation Access

		/// <summary>
		/// Hides the base Implementation with the checkbox-specific type. The cast depends on
		/// _implementation holding the implementation ToolActionCheckbox that both constructors
		/// pass to base.
		/// </summary>
		internal new Infragistics.Reveal.Controls.Layouts.Implementation.ToolActionCheckbox Implementation
		{
			get
			{
				return (Infragistics.Reveal.Controls.Layouts.Implementation.ToolActionCheckbox)_implementation;
			}
		}
		#endregion //Implementation Access

		#region Properties

		#region Public Properties

		#region ActualCheckedBackgroundColor


		/// <summary>
		/// Gets the actual background color used for the checked <see cref="ToolActionCheckbox"/>.
		/// </summary>
		public System.Windows.Media.Brush ActualCheckedBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(ActualCheckedBackgroundColorProperty);
			}

			// The setter is private and writes through the key, because a read-only dependency
			// property can only be set with its key.
			private set
			{
				this.SetValue(ActualCheckedBackgroundColorPropertyKey, value);
			}
		}
		#endregion //ActualCheckedBackgroundColor

		#region ActualCheckedBorderColor


		/// <summary>
		/// Gets the actual border color used for the checked <see cref="ToolActionCheckbox"/>.
		/// </summary>
		public System.Windows.Media.Brush ActualCheckedBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(ActualCheckedBorderColorProperty);
			}

			// Private setter that writes through the key, so outside code can only read the value.
			private set
			{
				this.SetValue(ActualCheckedBorderColorPropertyKey, value);
			}
		}
		#endregion //ActualCheckedBorderColor

		#region ActualUncheckedBackgroundColor


		/// <summary>
		/// Gets the actual background color used for the unchecked <see cref="ToolActionCheckbox"/>.
		/// </summary>
		public System.Windows.Media.Brush ActualUncheckedBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(ActualUncheckedBackgroundColorProperty);
			}

			// Private setter that writes through the key, so outside code can only read the value.
			private set
			{
				this.SetValue(ActualUncheckedBackgroundColorPropertyKey, value);
			}
		}
		#endregion //ActualUncheckedBackgroundColor

		#region ActualUncheckedBorderColor


		/// <summary>
		/// Gets the actual border color used for the unchecked <see cref="ToolActionCheckbox"/>.
		/// </summary>
		public System.Windows.Media.Brush ActualUncheckedBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(ActualUncheckedBorderColorProperty);
			}

			// Private setter that writes through the key, so outside code can only read the value.
			private set
			{
				this.SetValue(ActualUncheckedBorderColorPropertyKey, value);
			}
		}
		#endregion //ActualUncheckedBorderColor

		#region CheckedBackgroundColor

		/// <summary>
		/// Specifies the background color when the checkbox is checked.
		/// </summary>
		/// <remarks>
		/// <para class="body">
		/// Use the <see cref="ActualCheckedBackgroundColor"/> property to get the value actually used.
		/// </para>
		/// </remarks>
		public System.Windows.Media.Brush CheckedBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(ToolActionCheckbox.CheckedBackgroundColorProperty);
			}
			set
			{
				// The new brush reaches the implementation through the changed callback.
				// ActualCheckedBackgroundColor on this element changes only after the
				// implementation reports that name.
				this.SetValue(ToolActionCheckbox.CheckedBackgroundColorProperty, value);
			}
		}
		#endregion //CheckedBackgroundColor

		#region CheckedBorderColor

		/// <summary>
		/// Specifies the border color when the checkbox is checked.
		/// </summary>
		/// <remarks>
		/// <para class="body">
		/// Use the <see cref="ActualCheckedBorderColor"/> property to get the value actually used.
		/// </para>
		/// </remarks>
		public System.Windows.Media.Brush CheckedBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(ToolActionCheckbox.CheckedBorderColorProperty);
			}
			set
			{
				// The new brush is forwarded by the changed callback. ActualCheckedBorderColor
				// follows only after the implementation reports it.
				this.SetValue(ToolActionCheckbox.CheckedBorderColorProperty, value);
			}
		}
		#endregion //CheckedBorderColor

		#region IsChecked

		/// <summary>
		/// Gets/sets whether the checkbox should be shown as checked or unchecked.
		/// </summary>
		public bool IsChecked
		{
			get
			{
				return (bool)this.GetValue(ToolActionCheckbox.IsCheckedProperty);
			}
			set
			{
				// Goes through the changed callback, which hands the value to the implementation.
				// Assigning the value the property already has runs no callback.
				this.SetValue(ToolActionCheckbox.IsCheckedProperty, value);
			}
		}
		#endregion //IsChecked

		#region UncheckedBackgroundColor

		/// <summary>
		/// Specifies the background color when the checkbox is unchecked.
		/// </summary>
		/// <remarks>
		/// <para class="body">
		/// Use the <see cref="ActualUncheckedBackgroundColor"/> property to get the value actually used.
		/// </para>
		/// </remarks>
		public System.Windows.Media.Brush UncheckedBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(ToolActionCheckbox.UncheckedBackgroundColorProperty);
			}
			set
			{
				// Forwarded by the changed callback. ActualUncheckedBackgroundColor is refreshed
				// separately, when the implementation reports that name.
				this.SetValue(ToolActionCheckbox.UncheckedBackgroundColorProperty, value);
			}
		}
		#endregion //UncheckedBackgroundColor

		#region UncheckedBorderColor

		/// <summary>
		/// Specifies the border color when the checkbox is unchecked.
		/// </summary>
		/// <remarks>
		/// <para class="body">
		/// Use the <see cref="ActualUncheckedBorderColor"/> property to get the value actually used.
		/// </para>
		/// </remarks>
		public System.Windows.Media.Brush UncheckedBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(ToolActionCheckbox.UncheckedBorderColorProperty);
			}
			set
			{
				// Forwarded by the changed callback. ActualUncheckedBorderColor is refreshed
				// separately, when the implementation reports that name.
				this.SetValue(ToolActionCheckbox.UncheckedBorderColorProperty, value);
			}
		}
		#endregion //UncheckedBorderColor
		#endregion //Public Properties
		#endregion //Properties

		#region IInternalControl Members

		/// <summary>
		/// Syncs this element from the implementation when the implementation reports a property
		/// change. The order is: update values, call the base, then notify.
		/// </summary>
		internal override void OnImplementation_PropertyChanged(string propertyName)
		{
			switch (propertyName)
			{
				// A null or empty name means every property may have changed, so all nine values
				// are copied: four read-only and five writable.
				case null:
				case "":
					// Read-only values are written with SetValue through their private keys, not
					// through the public identifiers.
					this.SetValue(ActualCheckedBackgroundColorPropertyKey, this.Implementation.ActualCheckedBackgroundColor);
					this.SetValue(ActualCheckedBorderColorPropertyKey, this.Implementation.ActualCheckedBorderColor);
					this.SetValue(ActualUncheckedBackgroundColorPropertyKey, this.Implementation.ActualUncheckedBackgroundColor);
					this.SetValue(ActualUncheckedBorderColorPropertyKey, this.Implementation.ActualUncheckedBorderColor);
					// Writable values use SetCurrentValue, so a binding or local value set on this
					// element is not replaced by the value coming back from the implementation.
					this.SetCurrentValue(ToolActionCheckbox.CheckedBackgroundColorProperty, this.Implementation.CheckedBackgroundColor);
					this.SetCurrentValue(ToolActionCheckbox.CheckedBorderColorProperty, this.Implementation.CheckedBorderColor);
					this.SetCurrentValue(ToolActionCheckbox.IsCheckedProperty, this.Implementation.IsChecked);
					this.SetCurrentValue(ToolActionCheckbox.UncheckedBackgroundColorProperty, this.Implementation.UncheckedBackgroundColor);
					this.SetCurrentValue(ToolActionCheckbox.UncheckedBorderColorProperty, this.Implementation.UncheckedBorderColor);
					break;
				// For a single reported name, only the matching property is copied. A name not
				// listed here is left to the base class.
				case "ActualCheckedBackgroundColor":
					this.SetValue(ActualCheckedBackgroundColorPropertyKey, this.Implementation.ActualCheckedBackgroundColor);
					break;
				case "ActualCheckedBorderColor":
					this.SetValue(ActualCheckedBorderColorPropertyKey, this.Implementation.ActualCheckedBorderColor);
					break;
				case "ActualUncheckedBackgroundColor":
					this.SetValue(ActualUncheckedBackgroundColorPropertyKey, this.Implementation.ActualUncheckedBackgroundColor);
					break;
				case "ActualUncheckedBorderColor":
					this.SetValue(ActualUncheckedBorderColorPropertyKey, this.Implementation.ActualUncheckedBorderColor);
					break;
				case "CheckedBackgroundColor":
					// Copies the implementation's checked background brush back without disturbing
					// a binding on this element.
					this.SetCurrentValue(ToolActionCheckbox.CheckedBackgroundColorProperty, this.Implementation.CheckedBackgroundColor);
					break;
				case "CheckedBorderColor":
					this.SetCurrentValue(ToolActionCheckbox.CheckedBorderColorProperty, this.Implementation.CheckedBorderColor);
					break;
				case "IsChecked":
					// Copies the checked state back. A binding on IsChecked stays attached,
					// because SetCurrentValue changes only the current value.
					this.SetCurrentValue(ToolActionCheckbox.IsCheckedProperty, this.Implementation.IsChecked);
					break;
				case "UncheckedBackgroundColor":
					this.SetCurrentValue(ToolActionCheckbox.UncheckedBackgroundColorProperty, this.Implementation.UncheckedBackgroundColor);
					break;
				case "UncheckedBorderColor":
					this.SetCurrentValue(ToolActionCheckbox.UncheckedBorderColorProperty, this.Implementation.UncheckedBorderColor);
					break;
			}
			// The base class handles the properties it defines before this type raises
			// notifications for its own names.
			base.OnImplementation_PropertyChanged(propertyName);
			// Raises notifications only for the nine names this class owns, after their values are
			// updated, so handlers read the new values. A null or empty name raises nothing in
			// this switch.
			switch (propertyName)
			{
				case "ActualCheckedBackgroundColor":
				case "ActualCheckedBorderColor":
				case "ActualUncheckedBackgroundColor":
				case "ActualUncheckedBorderColor":
				case "CheckedBackgroundColor":
				case "CheckedBorderColor":
				case "IsChecked":
				case "UncheckedBackgroundColor":
				case "UncheckedBorderColor":
				
					this.OnPropertyChanged(propertyName);
					break;
			}
		}
		#endregion //IInternalControl Members
	}
}
